''' <summary>
''' Edits learner counts at occupational level 1 for one college campus and survey year, in a
''' spreadsheet grid whose rows 4 to 15 are organising fields and whose columns 3 to 12 are race and
''' gender pairs. Loading and saving both end in GetLearnerInformation, which clears the grid and
''' refills it from tbl_StudentPopulationGroupOcc. SaveLearnerInformation deletes the matching rows
''' and inserts one row per non-zero cell. Any grid edit turns the Save button yellow, and that
''' colour is the unsaved-data flag checked by save and by every navigation button.
''' </summary>
Public Class frmLearnerInformation

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' A yellow Save button means there are unsaved edits, and a False answer from ShowQuestion
        ' keeps the user on this form.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & _
                            "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then Exit Sub
        End If
        frmOccQ.Show()
        ' setStatus runs before Me.Close, so the FormClosing handler sees its effect when it tests
        ' gStatus.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & _
                         "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then Exit Sub
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & CStr(gCollegeEMIS)
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' With no pending edits there is nothing to write.
        If cmdSave.BackColor <> Color.Yellow Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Call SaveLearnerInformation()
        ' Reloading redraws the grid from stored rows, so cells that were skipped on save (blank,
        ' zero or not a whole number) now show blank.
        Call GetLearnerInformation()
        Me.Cursor = Cursors.Default
        ' Restoring the default colour clears the unsaved-data flag.
        cmdSave.BackColor = Me.DefaultBackColor
    End Sub

    Private Sub SaveLearnerInformation()

        ' Every stored row for this college, campus, year and level 1 is removed first, so each
        ' save rewrites the whole block.
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 1 and surveyyear = " & gYear)

        Dim intRow, intGender, intOrgField, intRace, intGridCol As Integer
        Dim strData As String
        intGridCol = 0
        intRow = 0
        strData = ""
        intOrgField = 0
        intRace = 0
        intGender = 0
        For intRow = 4 To 15
            ' Rows 4 to 15 become organising field codes 1 to 12, so row 4 is field 1.
            intOrgField = intRow - 3

            For intGridCol = 3 To 12

                ' Odd columns are gender 1 and even columns are gender 2.
                Select Case intGridCol
                    Case 3, 5, 7, 9, 11
                        intGender = 1
                    Case 4, 6, 8, 10, 12
                        intGender = 2
                End Select

                ' Each adjacent column pair shares one race code. Column 7 gives race 3 with
                ' gender 1, and column 8 gives race 3 with gender 2.
                Select Case intGridCol
                    Case 3, 4
                        intRace = 1
                    Case 5, 6
                        intRace = 2
                    Case 7, 8
                        intRace = 3
                    Case 9, 10
                        intRace = 4
                    Case 11, 12
                        intRace = 5
                End Select

                ' Col and Row must both be set before Value reads the cell.
                grid.Col = intGridCol
                grid.Row = intRow
                strData = grid.Value.ToString()
                ' Blank and zero cells are not stored, so a zero never gets its own row. Nor is text
                ' that is not a whole number, which CInt could not convert.
                If strData = "" Or strData = "0" Or Not Integer.TryParse(strData, Nothing) Then GoTo NextCol

                ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupOcc" & _
                                        "(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)" & _
                                        "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & intOrgField & "," & intRace & "," & intGender & ", 1," & gYear & "," & CInt(strData) & ")")
NextCol:
            Next
        Next
    End Sub

    Private Sub frmLearnerInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' The cleared block (columns 3 to 12, rows 4 to 15) is the same block the save loop reads.
        grid.ClearRange(3, 4, 12, 15, True)
        Call GetLearnerInformation()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GetLearnerInformation()

        Dim dtLearners As DataTable
        Dim dr As DataRow
        Dim intRow, intCol As Integer

        ' Clearing first leaves blank any cell that has no stored row.
        grid.ClearRange(3, 4, 12, 15, True)

        Dim strSQL As String

        strSQL = "Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 1 and surveyyear = " & gYear
        dtLearners = ExecuteResultQuery(strSQL)
        For Each dr In dtLearners.Rows

            ' This reverses the save mapping: OrganisingFieldCD 1 lands on row 4.
            intRow = CInt(dr.Item(("OrganisingFieldCD")).ToString) + 3
            intCol = 0

            ' This reverses the column mapping: race 2 with gender 2 gives column 6. A race code
            ' outside 1 to 5, or a gender code outside 1 to 2, leaves intCol at 0.
            Select Case CInt(dr.Item("racecd"))
                Case 1
                    If dr.Item("gendercd") = 1 Then intCol = 3
                    If dr.Item("gendercd") = 2 Then intCol = 4
                Case 2
                    If dr.Item("gendercd") = 1 Then intCol = 5
                    If dr.Item("gendercd") = 2 Then intCol = 6
                Case 3
                    If dr.Item("gendercd") = 1 Then intCol = 7
                    If dr.Item("gendercd") = 2 Then intCol = 8
                Case 4
                    If dr.Item("gendercd") = 1 Then intCol = 9
                    If dr.Item("gendercd") = 2 Then intCol = 10
                Case 5
                    If dr.Item("gendercd") = 1 Then intCol = 11
                    If dr.Item("gendercd") = 2 Then intCol = 12
            End Select

            ' SetText takes the column first and the row second.
            grid.SetText(intCol, intRow, dr.Item("quantity").ToString)

        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & _
                            "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then Exit Sub
        End If
        frmStudentInfo.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmLearnerInformation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When gStatus is False, closing calls setStatus and ends the whole application. Otherwise
        ' resetStatus is called and only this form closes.
        If gStatus = False Then
            setStatus()
            Application.Exit()
        Else : resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Every edit in the grid marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
