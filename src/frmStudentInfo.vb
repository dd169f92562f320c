''' <summary>
''' Shows and edits a grid of learner counts for the current college, campus and survey year at
''' OccLevel 2, with rows as organising fields and column pairs as race and gender.
''' GetLearnerInformation fills the cell block in columns 3 to 12, rows 4 to 15 from
''' tbl_StudentPopulationGroupOcc, and SaveLearnerInformation rebuilds the stored rows from it. The
''' save button's yellow colour is the shared unsaved-changes flag: any grid edit sets it, a save
''' clears it, and each navigation button asks for confirmation while it is set. Navigation opens
''' another form, calls setStatus and closes this one, and the closing handler then chooses between
''' exiting the application and resetStatus based on gStatus.
''' </summary>
Public Class frmStudentInfo

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' Yellow means an edit happened since the last load or save; declining the question keeps
        ' this form open with its unsaved data.
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If
        frmLearnerInformation.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' The printed header names the college and its EMIS number, and the margins are set before
        ' PrintSheet so they apply to this print.
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Clicking with no pending edits does nothing, so an unchanged sheet is never rewritten.
        If cmdSave.BackColor = Color.Yellow Then
            Me.Cursor = Cursors.WaitCursor
            SaveLearnerInformation()
            ' Reloading after the save shows exactly what was stored, so cells skipped as blank,
            ' zero or non-numeric come back empty.
            GetLearnerInformation()
            Me.Cursor = Cursors.Default
            ' Taking the main menu button's colour restores the normal look and clears the unsaved
            ' flag that the navigation buttons check.
            cmdSave.BackColor = cmdMainMenu.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Saving replaces the whole sheet: every row for this college, campus, survey year and
    ''' OccLevel 2 is deleted, then one row is inserted per non-empty, non-zero cell. A blank or
    ''' zero cell is stored as no row at all, and so is a cell that is not a whole number, which
    ''' CInt could not convert.
    ''' </summary>
    Private Sub SaveLearnerInformation()
        Dim isql As String()
        ReDim isql(5)
        isql(0) = "Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = "
        isql(1) = gCollegeEMIS
        isql(2) = " and campusemisnumber = "
        isql(3) = gCampusEMIS
        isql(4) = " and Occlevel = 2 and surveyyear = "
        isql(5) = gYear
        ' The delete runs before any insert, so a cell the user emptied loses its row instead of
        ' keeping the old count.
        ExecuteNonResultQuery(Join(isql, ""))
        Dim col As Integer = 0
        Dim row As Integer = 0
        Dim txt As String = ""
        Dim gen As Integer = 0
        Dim race As Integer = 0
        Dim OrgfieldCD As Integer = 0
        row = 4
        While row <= 15
            ' Grid rows 4 to 15 map to organising field codes 1 to 12, so row 4 gives code 1 and
            ' row 15 gives code 12.
            OrgfieldCD = row - 3
            col = 3
            While col <= 12
                ' Odd columns store gender 1 and even columns store gender 2.
                Select Case Col
                    Case 3, 5, 7, 9, 11 : gen = 1
                    Case 4, 6, 8, 10, 12 : gen = 2
                End Select
                ' Each race owns two adjacent columns, so column 8 gives race 3 with gender 2, and
                ' column 11 gives race 5 with gender 1.
                Select Case Col
                    Case 3 To 4 : race = 1
                    Case 5 To 6 : race = 2
                    Case 7 To 8 : race = 3
                    Case 9 To 10 : race = 4
                    Case 11 To 12 : race = 5
                End Select
                grid.Col = Col
                grid.Row = row
                txt = grid.Value.ToString
                If txt = "" Or txt = "0" Or Not Integer.TryParse(txt, Nothing) Then GoTo nexttbl
                isql = New String(14) {}
                isql(0) = "Insert into tbl_StudentPopulationGroupOcc(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)VALUES("
                isql(1) = gCollegeEMIS
                isql(2) = ","
                isql(3) = gCampusEMIS
                isql(4) = ","
                isql(5) = OrgfieldCD
                isql(6) = ","
                isql(7) = race
                isql(8) = ","
                isql(9) = gen
                ' The literal 2 is the OccLevel, matching the filter used by the delete and by the
                ' load query.
                isql(10) = ", 2,"
                isql(11) = gYear
                isql(12) = ","
                isql(13) = CInt(txt)
                isql(14) = ")"
                ExecuteNonResultQuery(Join(isql, ""))
nexttbl:
                col += 1
            End While
            row += 1
        End While
    End Sub

    Private Sub frmStudentInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        grid.ClearRange(3, 4, 12, 15, True)
        GetLearnerInformation()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GetLearnerInformation()
        ' Clearing first means a cell with no stored row shows blank rather than a value left from
        ' an earlier load.
        grid.ClearRange(3, 4, 12, 15, True)
        Dim isql As String()
        ReDim isql(5)
        isql(0) = "Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = "
        isql(1) = gCollegeEMIS
        isql(2) = " and campusemisnumber = "
        isql(3) = gCampusEMIS
        isql(4) = " and Occlevel = 2 and surveyyear = "
        isql(5) = gYear
        Dim dt = ExecuteResultQuery(Join(isql, ""))
        Dim rv As DataRow
        For Each rv In dt.Rows

            ' This reverses the save mapping: organising field code 5 goes to grid row 8.
            Dim row = CInt(rv.Item("OrganisingFieldCD").ToString) + 3
            Dim col = 0
            ' Race picks the column pair and gender picks its side, so race 4 with gender 1 lands
            ' in column 9.
            Select Case CInt(rv.Item("racecd"))
                Case 1
                    If rv.Item("gendercd") = 1 Then col = 3
                    If rv.Item("gendercd") = 2 Then col = 4
                Case 2
                    If rv.Item("gendercd") = 1 Then col = 5
                    If rv.Item("gendercd") = 2 Then col = 6
                Case 3
                    If rv.Item("gendercd") = 1 Then col = 7
                    If rv.Item("gendercd") = 2 Then col = 8
                Case 4
                    If rv.Item("gendercd") = 1 Then col = 9
                    If rv.Item("gendercd") = 2 Then col = 10
                Case 5
                    If rv.Item("gendercd") = 1 Then col = 11
                    If rv.Item("gendercd") = 2 Then col = 12
            End Select
            grid.SetText(col, row, rv.Item("quantity").ToString)

        Next
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If
        frmStudentRegistration.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmStudentInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing exits the whole application only when gStatus is 0 at that moment; otherwise
        ' resetStatus runs instead.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any typing in a cell marks the sheet as unsaved, even if the value ends up unchanged.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
