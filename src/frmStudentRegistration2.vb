''' <summary>
''' Shows and edits the numbers of students at occupational level 4 for the current college, campus
''' and survey year, by organising field, race and gender, in a spread grid. Loading clears the grid
''' block and fills it from tbl_StudentPopulationGroupOcc. Any cell edit turns the Save button
''' yellow, and that colour is the form's only unsaved-changes flag. Saving deletes every matching
''' row, inserts one row per non-zero whole-number cell, then reloads the grid. The navigation
''' buttons ask before leaving while Save is yellow, and the closing handler tests gStatus to choose
''' between exiting the application and calling resetStatus.
''' </summary>
Public Class frmStudentRegistration2
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub cmdMainMenu_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' ShowQuestion returning False cancels the move, so the form stays open with its edits.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then Exit Sub
        End If
        frmMainMenu.Show()
        ' setStatus runs before Close, so it has already run when the FormClosing handler below
        ' tests gStatus.
        setStatus()
        Me.Close()

    End Sub

    Private Sub cmdPrevious_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then Exit Sub
        End If
        frmStudentRegistration.Show()
        setStatus()
        Me.Close()

    End Sub

    Private Sub cmdSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' When Save is not yellow nothing was edited, so a click does nothing.
        If cmdSave.BackColor <> Color.Yellow Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        SaveLearnerInformation()
        ' Reloading after the save makes the grid show only what was stored, so cells the save
        ' skipped come back empty.
        GetLearnerInformation()
        Me.Cursor = Cursors.Default
        ' Copying the Main Menu button's colour is how the unsaved flag is cleared.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub

    Private Sub cmdPrintPage_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()

    End Sub

    Private Sub frmStudentRegistration2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' The block is columns 3 to 12 and rows 4 to 15, the same range that GetLearnerInformation
        ' writes to and SaveLearnerInformation reads.
        grid.ClearRange(3, 4, 12, 15, True)
        GetLearnerInformation()
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub GetLearnerInformation()
        Dim Row As DataRow
        Dim dynrow As Integer
        Dim dyncol As Integer
        grid.ClearRange(3, 4, 12, 15, True)
        'Learner level ol 
        Dim table As DataTable
        ' The filter is the same college, campus, level 4 and year that the delete in
        ' SaveLearnerInformation uses.
        table = ExecuteResultQuery("Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 4 and surveyyear = " & gYear)

        For Each Row In table.Rows
            ' Field code plus 3 gives the row, e.g. field 1 goes to row 4.
            dynrow = CInt(Row("OrganisingFieldCD").ToString) + 3
            dyncol = 0
            ' Races 1 to 5 with genders 1 and 2 fill columns 3 to 12, e.g. race 2, gender 2 is
            ' column 6; other codes leave the column at 0.
            Select Case CInt(Row("racecd"))
                Case 1
                    If Row("gendercd") = 1 Then dyncol = 3
                    If Row("gendercd") = 2 Then dyncol = 4
                Case 2
                    If Row("gendercd") = 1 Then dyncol = 5
                    If Row("gendercd") = 2 Then dyncol = 6
                Case 3
                    If Row("gendercd") = 1 Then dyncol = 7
                    If Row("gendercd") = 2 Then dyncol = 8
                Case 4
                    If Row("gendercd") = 1 Then dyncol = 9
                    If Row("gendercd") = 2 Then dyncol = 10
                Case 5
                    If Row("gendercd") = 1 Then dyncol = 11
                    If Row("gendercd") = 2 Then dyncol = 12
            End Select
            grid.SetText(dyncol, dynrow, Row("quantity").ToString)
        Next

    End Sub
    Private Sub SaveLearnerInformation()
        Dim colInt As Integer
        Dim tmpStr As String
        Dim gender As Integer
        Dim race As Integer
        Dim rowInt As Integer
        ' students in level ol !
        Dim organisingfield As Integer

        ' All stored counts for this college, campus, level and year are removed first, so the
        ' inserts below replace the whole set rather than merging with it.
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 4 and surveyyear = " & gYear)

        colInt = 0
        rowInt = 0
        tmpStr = ""
        gender = 0
        race = 0
        organisingfield = 0
        ' Here the load mapping runs in reverse: organising field is row minus 3, odd columns are
        ' gender 1, even columns gender 2, and each pair of columns is one race. For example, row
        ' 6, column 8 gives field 3, race 3, gender 2.
        For rowInt = 4 To 15
            organisingfield = rowInt - 3
            For colInt = 3 To 12
                Select Case colInt
                    Case 3, 5, 7, 9, 11
                        gender = 1
                    Case 4, 6, 8, 10, 12
                        gender = 2
                End Select
                Select Case colInt
                    Case 3, 4
                        race = 1
                    Case 5, 6
                        race = 2
                    Case 7, 8
                        race = 3
                    Case 9, 10
                        race = 4
                    Case 11, 12
                        race = 5
                End Select
                grid.Col = colInt
                grid.Row = rowInt
                tmpStr = grid.Value.ToString
                ' Blank and zero cells get no row, and nor does text that is not a whole number,
                ' which CInt could not convert.
                If tmpStr = "" Or tmpStr = "0" Or Not Integer.TryParse(tmpStr, Nothing) Then
                Else
                    ' Occupational level is fixed at 4 to match the load query and the delete.
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupOcc(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & organisingfield & "," & race & "," & gender & ", 4," & gYear & "," & CInt(tmpStr) & ")")
                End If
            Next
        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then Exit Sub
        End If

        frmStudenRegistration3.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmStudentRegistration2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' When gStatus is 0, setStatus runs and the whole application exits. Otherwise resetStatus
        ' runs and only this form closes.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If

    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any edit sets the flag, even one that puts back the old value, so leaving the form then
        ' asks about unsaved data.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
