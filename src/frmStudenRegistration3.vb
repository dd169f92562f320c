''' <summary>
''' Loads and saves per-campus learner counts for occupation level 5 in a spreadsheet grid, scoped
''' by the global college, campus and survey year. Grid rows 4 to 15 stand for organising field
''' codes 1 to 12. Columns 3 to 12 pair race codes 1 to 5, with the male column first and the female
''' column second. Any grid edit turns the Save button yellow, and Save and the three navigation
''' buttons read that colour as the unsaved-changes flag. Saving replaces every stored row for the
''' scope and then reloads the grid from the table.
''' </summary>
Public Class frmStudenRegistration3

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click

        ' A yellow Save button means unsaved edits, so leaving the page needs the user's
        ' confirmation.
        If cmdSave.BackColor = Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        ' setStatus runs before Close, so the FormClosing handler reads gStatus after it. When
        ' gStatus is 0 at that point, closing exits the whole application.
        frmStudentRegistration2.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' The header names the college and its EMIS number, and the whole sheet is printed.
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Only edits flagged yellow are saved, so a second click without new edits does nothing.
        If cmdSave.BackColor <> Drawing.Color.Yellow Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        SaveLearnerInformation()
        ' Reloading makes the grid show what was stored, so cells that were skipped on save appear
        ' blank afterwards.
        GetLearnerInformation()
        Me.Cursor = Cursors.Default
        ' Copying the colour from another button clears the unsaved flag.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub

    Private Sub frmStudenRegistration3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Text = "Student Registration" & " TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' This clears the data block of columns 3 to 12 and rows 4 to 15, the same range the save
        ' loop reads.
        grid.ClearRange(3, 4, 12, 15, True)
        GetLearnerInformation()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GetLearnerInformation()

        grid.ClearRange(3, 4, 12, 15, True)

        Dim tmpData As DataTable
        Dim tmpRow As DataRow
        Dim grid_row As Integer
        Dim grid_col As Integer

        ' The filter here matches the delete in SaveLearnerInformation, so load and save cover the
        ' same rows.
        tmpData = ExecuteResultQuery("Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 5 and surveyyear = " & gYear)

        For Each tmpRow In tmpData.Rows

            ' Field code 1 goes to row 4 and field code 12 to row 15, the inverse of the save
            ' loop's textRowNumber - 3.
            grid_row = CInt(tmpRow("OrganisingFieldCD").ToString) + 3
            grid_col = 0

            ' For example, race 3 with gender 2 maps to column 8, the female column of the third
            ' pair.
            Select Case CInt(tmpRow("racecd"))

                Case 1  'african
                    If tmpRow("gendercd") = 1 Then grid_col = 3
                    If tmpRow("gendercd") = 2 Then grid_col = 4

                Case 2  'asian
                    If tmpRow("gendercd") = 1 Then grid_col = 5
                    If tmpRow("gendercd") = 2 Then grid_col = 6

                Case 3  'coloured
                    If tmpRow("gendercd") = 1 Then grid_col = 7
                    If tmpRow("gendercd") = 2 Then grid_col = 8

                Case 4  'white
                    If tmpRow("gendercd") = 1 Then grid_col = 9
                    If tmpRow("gendercd") = 2 Then grid_col = 10

                Case 5  'other
                    If tmpRow("gendercd") = 1 Then grid_col = 11
                    If tmpRow("gendercd") = 2 Then grid_col = 12


            End Select

            ' If the race or gender code matches no case, grid_col stays 0.
            grid.SetText(grid_col, grid_row, tmpRow("quantity").ToString)

        Next

    End Sub

    Private Sub SaveLearnerInformation()
        Dim i As Integer
        Dim tmpValue As String
        Dim textRowNumber As Integer
        Dim tmpGenderCD As Integer
        Dim tmpRaceCD As Integer

        Dim tmpFieldCD As Integer


        ' now delete all information for this year before saving

        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 5 and surveyyear = " & gYear)

        i = 0
        textRowNumber = 0
        tmpValue = ""
        tmpGenderCD = 0
        tmpRaceCD = 0
        textRowNumber = 0
        tmpFieldCD = 0

        ' start saving from grid
        For textRowNumber = 4 To 15

            ' Row 4 gives field code 1 and row 15 gives field code 12.
            tmpFieldCD = textRowNumber - 3

            For i = 3 To 12

                Select Case i

                    ' Odd columns are male (gender 1) and even columns are female (gender 2).
                    Case 3, 5, 7, 9, 11     ' males
                        tmpGenderCD = 1

                    Case 4, 6, 8, 10, 12    ' females
                        tmpGenderCD = 2

                End Select

                Select Case i

                    ' Each race takes two adjacent columns, so column 8 yields race 3 and gender
                    ' 2, matching the load mapping.
                    Case 3, 4   'african
                        tmpRaceCD = 1
                    Case 5, 6  'asian
                        tmpRaceCD = 2
                    Case 7, 8  'coloured
                        tmpRaceCD = 3
                    Case 9, 10  'white
                        tmpRaceCD = 4
                    Case 11, 12    'other
                        tmpRaceCD = 5

                End Select

                ' The cell is selected by setting Col and Row before Value is read.
                grid.Col = i
                grid.Row = textRowNumber

                tmpValue = grid.Value.ToString

                'only save if there is a value, and a whole number that CInt can convert
                If tmpValue = "" Or tmpValue = "0" Or Not Integer.TryParse(tmpValue, Nothing) Then
                Else
                    ' Each accepted cell becomes one row with OccLevel 5. Old rows were deleted
                    ' first, so a cell cleared to blank or 0 leaves no stored row.
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupOcc(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)" & _
                                            "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & tmpFieldCD & "," & tmpRaceCD & "," & tmpGenderCD & ", 5," & gYear & "," & CInt(tmpValue) & ")")
                End If

            Next

        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmStudentRegistration4.Show()
        setStatus()
        Me.Close()


    End Sub

    Private Sub frmStudenRegistration3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A gStatus of 0 here ends the application, and any other value calls resetStatus.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If

    End Sub

    Private Sub grid_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange

        ' Any in-cell edit marks the page unsaved until Save restores the button colour.
        cmdSave.BackColor = Drawing.Color.Yellow
    End Sub
End Class
