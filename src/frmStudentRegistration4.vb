''' <summary>
''' Shows a spreadsheet grid of learner counts for the current college campus and survey year, and
''' keeps it in step with two database tables. The grid has ten race and gender columns. Rows 4 to
''' 15 hold occupational level 6 counts by organising field, and rows 22 to 24 hold NLevel 1 to 3
''' counts, each block with its own load and save routine. Editing any cell turns the Save button
''' yellow, and that colour is the only unsaved-changes flag: Save writes both blocks, reloads them
''' and restores the colour, and each navigation button asks before leaving while it is yellow.
''' Navigation shows the next form, calls setStatus and then closes this one, and FormClosing tests
''' gStatus to choose between ending the application and calling resetStatus.
''' </summary>
Public Class frmStudentRegistration4

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' The yellow colour set by grid_EditChange marks unsaved edits; if ShowQuestion returns
        ' False the user stays on this form.
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        ' The target form is shown before this one closes, and setStatus runs before Close, so
        ' whatever it sets is already in place when the FormClosing handler tests gStatus.
        frmStudenRegistration3.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' Handle save in here - and add warning
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        ' Same unsaved-data check as the other navigation buttons, then returns to the main menu.
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' prints the active sheet
        With grid
            ' The header names the college from gCollegeName and gCollegeEMIS, and the margins are
            ' set before PrintSheet so that they apply to this printout.
            grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
            grid.PrintMarginTop = 530
            grid.PrintMarginLeft = 490
            grid.PrintSheet()
        End With
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Nothing is written unless an edit has turned the button yellow.
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed - redraw
            Me.Cursor = Cursors.WaitCursor
            ' Both save routines first delete the stored rows for this campus and year, then
            ' insert one row per non-empty cell, so a cleared cell removes its count.
            SaveLearnerInformation()
            Save191()

            ' Reloading after the save redraws the grid from the database, so cells that were not
            ' stored, such as zero or non-numeric text, now show as blank.
            GetLearnerInformation()
            Get191()
            Me.Cursor = Cursors.Default
            ' Matching the Main Menu button's colour clears the unsaved flag, so navigation no
            ' longer asks.
            cmdSave.BackColor = cmdMainMenu.BackColor
        End If
    End Sub

    Private Sub frmStudentRegistration4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' Clear the decision values
        grid.ClearRange(3, 4, 12, 15, True)
        grid.ClearRange(3, 22, 12, 24, True)
        GetLearnerInformation()
        Get191()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GetLearnerInformation()
        ' Read back all values
        Dim DR As DataRow
        Dim dt As DataTable
        Dim Irow As Integer
        Dim icol As Integer
        grid.ClearRange(3, 4, 12, 15, True)
        ' Only occupational level 6 rows for the current college, campus and survey year are read;
        ' the range is cleared first so cells with no stored row end up empty.
        dt = ExecuteResultQuery("Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 6 and surveyyear = " & gYear)
        For Each DR In dt.Rows
            ' Cycle through the database results.. and use the Indexes...
            Irow = CInt(DR.Item("OrganisingFieldCD").ToString()) + 3
            icol = 0

            ' Row 1
            Select Case CInt(DR.Item("racecd"))
                Case 1
                    If DR.Item("gendercd") = 1 Then icol = 3
                    If DR.Item("gendercd") = 2 Then icol = 4
                Case 2
                    If DR.Item("gendercd") = 1 Then icol = 5
                    If DR.Item("gendercd") = 2 Then icol = 6
                Case 3
                    If DR.Item("gendercd") = 1 Then icol = 7
                    If DR.Item("gendercd") = 2 Then icol = 8
                Case 4
                    If DR.Item("gendercd") = 1 Then icol = 9
                    If DR.Item("gendercd") = 2 Then icol = 10
                Case 5
                    If DR.Item("gendercd") = 1 Then icol = 11
                    If DR.Item("gendercd") = 2 Then icol = 12
            End Select
            grid.SetText(icol, Irow, DR.Item("quantity").ToString())
        Next
    End Sub

    ''' <summary>
    ''' Inverse of GetLearnerInformation: a cell at row 7, column 8 is saved as organising field 4,
    ''' race 3, gender 2.
    ''' </summary>
    Private Sub SaveLearnerInformation()
        ' Save all the values to the Table
        Dim organisingField As Integer
        Dim cellText As String
        Dim gender As Integer
        Dim race As Integer
        Dim Irow As Integer
        Dim Icol As Integer

        ' Delete all records for that year
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 6 and surveyyear = " & gYear)
        Irow = 0
        cellText = ""
        icol = 0
        gender = 0
        organisingField = 0

        ' First Row in grid grid = 4
        For Irow = 4 To 15

            ' Grid rows 4 to 15 hold organising fields 1 to 12.
            organisingField = Irow - 3
            For Icol = 3 To 12

                ' Column offset 0 to 9: even offsets are gender 1 and odd offsets gender 2, and
                ' each pair of offsets shares one race code.
                Select Case Icol - 3
                    Case 0, 2, 4, 6, 8
                        gender = 1
                        ' Male
                    Case 1, 3, 5, 7, 9
                        gender = 2
                        ' Female
                End Select

                Select Case Icol - 3
                    Case 0, 1         '   African
                        race = 1
                    Case 2, 3         '   coloured
                        race = 2
                    Case 4, 5         '   indian
                        race = 3
                    Case 6, 7         '   white
                        race = 4
                    Case 8, 9         '   other
                        race = 5

                End Select
                grid.Col = Icol
                grid.Row = Irow
                ' Setting Col and Row selects the cell that Value then reads.
                cellText = grid.Value.ToString
                ' Empty and "0" cells are not stored, nor is text that is not a whole number, as in
                ' Save191.
                If cellText = "" Or cellText = "0" Or Not Integer.TryParse(cellText, Nothing) Then
                Else
                    ' OccLevel is fixed at 6 to match the rows GetLearnerInformation reads back.
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupOcc(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & organisingField & "," & race & "," & gender & ", 6," & gYear & "," & CInt(cellText) & ")")
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Only NLevel values below 4 are deleted, so rows with other levels for the same campus and
    ''' year stay in the table. Columns are walked in the outer loop, which does not change the
    ''' result since each cell is handled on its own.
    ''' </summary>
    Private Sub Save191()
        ' Save all the values to the Table
        Dim vocationalField As Integer
        Dim cellText As String
        Dim gender As Integer
        Dim NLevel As Integer
        Dim race As Integer
        Dim Irow As Integer
        Dim Col As Integer
        ' Delete all records for that year
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear & " and Nlevel < 4")

        Irow = 0
        Col = 0
        NLevel = 0
        gender = 0
        Irow = 0
        vocationalField = 0
        cellText = ""
        ' First Row in grid = 22
        For Col = 3 To 12
            For Irow = 22 To 24
                vocationalField = Irow - 21
                ' For example, row 23 is stored as NLevel 2 and vocational field 2.
                NLevel = Irow - 21         ' 21 = row 22...

                Select Case Col - 3
                    Case 0, 2, 4, 6, 8
                        gender = 1
                        ' Male
                    Case 1, 3, 5, 7, 9
                        gender = 2
                        ' Female
                End Select

                Select Case Col - 3
                    Case 0, 1         '   African
                        race = 1
                    Case 2, 3         '   coloured
                        race = 2
                    Case 4, 5         '   indian
                        race = 3
                    Case 6, 7         '   white
                        race = 4
                    Case 8, 9         '   other
                        race = 5
                End Select
                grid.Row = Irow
                grid.Col = Col
                cellText = grid.Value.ToString
                ' Verify that cellText is a number else quantity = 0
                ' =============================================================

                Dim exString As Exception
                Dim quantity As Integer = 0
                Try
                    ' Text that is not numeric makes CInt throw and the Catch leaves quantity at
                    ' 0; numeric text with a fraction is rounded by CInt rather than rejected.
                    quantity = CInt(cellText)
                Catch exString
                    quantity = 0
                End Try

                ' Zero and unreadable cells get no row, which is why Get191 later shows them
                ' blank; negative numbers still pass this test.
                If quantity <> 0 Then
                    ' The row gives both NLevel and VocationalFieldCD, 1 to 3.
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroup191(CollegeEmisNumber,CampusEmisnumber,NLevel,VocationalFieldCD,RaceCD,GenderCD,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & NLevel & "," & vocationalField & "," & race & "," & gender & "," & gYear & "," & quantity & ")")
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Loads Nlevel 1 to 3 into rows 22 to 24, using the same race and gender column layout as
    ''' GetLearnerInformation.
    ''' </summary>
    Private Sub Get191()
        ' Get all the Values from the Table
        Dim DR As DataRow
        Dim dt As DataTable
        Dim col As Integer = 0
        ' Clearing first means any race, gender and level combination with no stored row shows as
        ' an empty cell.
        grid.ClearRange(3, 22, 12, 24, True)
        dt = ExecuteResultQuery("Select * from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear & " and Nlevel < 4 ")
        For Each DR In dt.Rows
            ' Cycle through the database results.. and use the Indexes... 
            ' Race
            Select Case DR.Item("racecd")
                Case 1
                    If DR.Item("gendercd") = 1 Then col = 3
                    If DR.Item("gendercd") = 2 Then col = 4
                Case 2
                    If DR.Item("gendercd") = 1 Then col = 5
                    If DR.Item("gendercd") = 2 Then col = 6
                Case 3
                    If DR.Item("gendercd") = 1 Then col = 7
                    If DR.Item("gendercd") = 2 Then col = 8
                Case 4
                    If DR.Item("gendercd") = 1 Then col = 9
                    If DR.Item("gendercd") = 2 Then col = 10
                Case 5
                    If DR.Item("gendercd") = 1 Then col = 11
                    If DR.Item("gendercd") = 2 Then col = 12
            End Select
            ' The vocational field code is not read back, and a stored quantity of 0 leaves its
            ' cell blank.
            If DR.Item("NLevel") = 1 Then
                If DR.Item("quantity") = 0 Then
                Else
                    grid.SetText(col, 22, DR.Item("quantity").ToString())
                End If
            ElseIf DR.Item("NLevel") = 2 Then
                If DR.Item("quantity") = 0 Then
                Else
                    grid.SetText(col, 23, DR.Item("quantity").ToString())
                End If
            ElseIf DR.Item("NLevel") = 3 Then
                If DR.Item("quantity") = 0 Then
                Else
                    grid.SetText(col, 24, DR.Item("quantity").ToString())
                End If
            End If
        Next
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        ' Moves forward to frmLearnerInformationn after the same unsaved-data check used by the
        ' other navigation buttons.
        frmLearnerInformationn.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmStudentRegistration4_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' When gStatus is 0 the whole application ends; otherwise resetStatus runs and only this
        ' form closes.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any cell edit marks the data unsaved by turning Save yellow, the colour that
        ' cmdSave_Click and the navigation handlers test.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
