' Shows and saves one campus's NCV student counts for the current survey year in a spreadsheet
' grid. Rows 4 to 22 are programmes, and columns 3 to 12 are five race groups, each split into two
' gender columns. GetNCV fills the grid from tbl_StudentPopulationGroupNCV when the form loads.
' Any grid edit turns the Save button yellow, which marks unsaved changes. Saving runs SaveNCV and
' then GetNCV, and the navigation buttons ask for confirmation while the button is still yellow.
Imports TVETSurveyTool.modDatabaseConnection
Imports TVETSurveyTool.modGeneral

Public Class frmLearnerInformation2

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' A yellow Save button is the form's only unsaved-changes flag. It is set by
        ' grid_EditChange and cleared by cmdSave_Click, and answering no keeps the user on this
        ' form.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" + vbNewLine + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmLearnerInformationn.Show()
        ' Me.Close raises FormClosing, which branches on gStatus, so setStatus is called first to
        ' run before that check.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" + vbNewLine + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click

        ' The printed header names the college and its EMIS number, taken from the session values
        ' in modGeneral.
        grid.PrintHeader = "TVET College " + modGeneral.gCollegeName + ": " + modGeneral.gCollegeEMIS.ToString()
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' If the button is not yellow there are no unsaved edits, so no database work is done.
        If cmdSave.BackColor <> Color.Yellow Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Reloading after the save makes the grid show only what was stored, so cells holding zero
        ' or non-numeric text come back blank.
        SaveNCV()
        GetNCV()

        Me.Cursor = Cursors.Default

        ' Copying another button's colour clears the yellow unsaved marker.
        cmdSave.BackColor = Me.cmdMainMenu.BackColor

    End Sub

    ''' <summary>
    ''' Replaces every stored count for this college, campus and year with the non-zero whole-number
    ''' cells in rows 4 to 22 and columns 3 to 12.
    ''' </summary>
    Private Sub SaveNCV()

        Dim dbSQL As String
        Dim intRow As Integer
        Dim intCol As Integer
        Dim quantity As Integer
        Dim CountGend As Integer
        Dim CountRac As Integer
        Dim CountProg As Integer
        Dim cellText As String

        ' All existing rows for this college, campus and year are deleted first, so a cell cleared
        ' to blank or 0 leaves no record behind.
        dbSQL = "Delete * from tbl_StudentPopulationGroupNCV where collegeemisnumber = " _
            & modGeneral.gCollegeEMIS _
            & " and campusemisnumber = " _
            & modGeneral.gCampusEMIS _
            & " and surveyyear = " _
            & modGeneral.gYear

        ExecuteNonResultQuery(dbSQL)

        intRow = 0
        intCol = 0
        quantity = 0
        CountGend = 0
        CountRac = 0
        CountProg = 0
        cellText = ""

        ' Grid rows map to programme codes by subtracting 3, so row 4 is code 1 and row 22 is code
        ' 19.
        For intRow = 4 To 22
            CountProg = intRow - 3

            For intCol = 3 To 12
                ' For column 8, the offset is 5, so this gives gender 2, and the next Select gives
                ' race 3. Each pair of adjacent columns is one race group, female-coded 1 first.
                Select Case intCol - 3
                    Case 0, 2, 4, 6, 8
                        CountGend = 1
                    Case 1, 3, 5, 7, 9
                        CountGend = 2
                End Select
                Select Case intCol - 3
                    Case 0, 1
                        CountRac = 1
                    Case 2, 3
                        CountRac = 2
                    Case 4, 5
                        CountRac = 3
                    Case 6, 7
                        CountRac = 4
                    Case 8, 9
                        CountRac = 5
                End Select
                grid.Col = intCol
                grid.Row = intRow
                cellText = grid.Value.ToString
                quantity = 0
                ' Text that is empty or not a whole number leaves quantity at 0, so the cell is
                ' skipped and not saved.
                Integer.TryParse(cellText, quantity)
                ' Zero counts are not stored, because GetNCV shows a missing record as an empty
                ' cell.
                If quantity <> 0 Then
                    dbSQL = "Insert into tbl_StudentPopulationGroupNCV(CollegeEmisNumber,CampusEmisnumber,programmeCD,raceCD,GenderCD,SurveyYear,Quantity)VALUES(" _
                        & modGeneral.gCollegeEMIS _
                        & "," _
                        & modGeneral.gCampusEMIS _
                        & "," _
                        & CountProg _
                        & "," _
                        & CountRac _
                        & "," _
                        & CountGend _
                        & "," _
                        & modGeneral.gYear _
                        & "," _
                        & quantity _
                        & ")"
                    ExecuteNonResultQuery(dbSQL)
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Clears the data area and refills it from the stored records, reversing the row and column
    ''' mapping used by SaveNCV.
    ''' </summary>
    Private Sub GetNCV()

        ' Clearing first means a programme, race and gender cell with no stored record shows empty
        ' instead of keeping an old value.
        Me.grid.ClearRange(3, 4, 12, 22, True)

        Dim tbl As DataTable
        Dim row As DataRow
        Dim gridRow As Integer = 0
        Dim gridCol As Integer = 0

        Dim dbSQL As String

        dbSQL = "Select * from tbl_StudentPopulationGroupNCV where collegeemisnumber = " _
            & modGeneral.gCollegeEMIS _
            & " and campusemisnumber = " _
            & modGeneral.gCampusEMIS _
            & " and surveyyear = " _
            & modGeneral.gYear

        tbl = ExecuteResultQuery(dbSQL)

        For Each row In tbl.Rows

            ' Programme code 7 goes to grid row 10, the inverse of the row minus 3 used in
            ' SaveNCV.
            gridRow = row.Item("programmeCD") + 3

            ' Race 3 with gender 2 goes to column 8, which SaveNCV decodes back to the same pair.
            Select Case row.Item("racecd")
                Case 1
                    If row.Item("gendercd") = 1 Then gridCol = 3
                    If row.Item("gendercd") = 2 Then gridCol = 4
                Case 2
                    If row.Item("gendercd") = 1 Then gridCol = 5
                    If row.Item("gendercd") = 2 Then gridCol = 6
                Case 3
                    If row.Item("gendercd") = 1 Then gridCol = 7
                    If row.Item("gendercd") = 2 Then gridCol = 8
                Case 4
                    If row.Item("gendercd") = 1 Then gridCol = 9
                    If row.Item("gendercd") = 2 Then gridCol = 10
                Case 5
                    If row.Item("gendercd") = 1 Then gridCol = 11
                    If row.Item("gendercd") = 2 Then gridCol = 12
            End Select
            If CInt(row.Item("quantity")) <> 0 Then
                grid.SetText(gridCol, gridRow, row.Item("quantity").ToString)
            End If

        Next

    End Sub

    Private Sub frmLearnerInformation2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caption shows the campus name held in modGeneral.
        Me.Text = "Student Registration TVET College: " + modGeneral.gCampusName
        Me.Cursor = Cursors.WaitCursor
        GetNCV()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" + vbNewLine + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmStudentEnrolment.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmLearnerInformation2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A gStatus of 0 when the form closes ends the whole application; any other value calls
        ' resetStatus instead.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    ''' <summary>
    ''' Every edit keystroke in the grid marks the data as unsaved, even if the value ends up
    ''' unchanged.
    ''' </summary>
    Private Sub grid_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
