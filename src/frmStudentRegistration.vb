' Shows and edits learner counts for the current college, campus and survey year at occupational
' level 3, with one grid row per organising field and one column per race and gender pair. Loading
' and saving both go through GetLearnerInformation and SaveLearnerInformation, which map grid
' cells to and from rows of tbl_StudentPopulationGroupOcc. The save button's yellow back colour
' serves as the shared unsaved-changes flag. Any grid edit sets it, a save clears it, and the
' navigation buttons ask before leaving while it is set.
Imports System.Data.SqlClient
Public Class frmStudentRegistration
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' The question appears only while unsaved edits exist, and answering no leaves this form
        ' open.
        If cmdSave.BackColor = System.Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmStudentInfo.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmStudentRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' Columns 3 to 12 and rows 4 to 15 are the same block that the save loop walks.
        grid.ClearRange(3, 4, 12, 15, True)
        Call GetLearnerInformation()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' With no edits since the last load or save, the button does nothing.
        If cmdSave.BackColor <> System.Drawing.Color.Yellow Then
        Else
            Me.Cursor = Cursors.WaitCursor
            Call SaveLearnerInformation()
            ' Reloading after the save shows what the table now holds, so zero or non-numeric
            ' cells come back blank.
            Call GetLearnerInformation()
            Me.Cursor = Cursors.Default
            cmdSave.BackColor = cmdMainMenu.BackColor
        End If
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub GetLearnerInformation()
        grid.ClearRange(3, 4, 12, 15, True)
        ' The filter matches the delete in SaveLearnerInformation, so load and save work on the
        ' same set of records.
        Dim myData As DataTable = ExecuteResultQuery("Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 3 and surveyyear = " & gYear)
        Dim row As DataRow
        For Each row In myData.Rows
            ' The row is the organising field code plus 3, so field 1 lands on row 4 and field 12
            ' on row 15.
            Dim iRow As Integer = CInt(row("OrganisingFieldCD").ToString) + 3
            Dim iCol As Integer = 0
            ' Each race takes a pair of adjacent columns, with gender 1 on the left and gender 2
            ' on the right. For example, race 3 with gender 2 goes to column 8. Any other race or
            ' gender code leaves iCol at 0.
            Select Case CInt(row("racecd"))
                Case 1
                    If row("gendercd") = 1 Then iCol = 3
                    If row("gendercd") = 2 Then iCol = 4
                Case 2
                    If row("gendercd") = 1 Then iCol = 5
                    If row("gendercd") = 2 Then iCol = 6
                Case 3
                    If row("gendercd") = 1 Then iCol = 7
                    If row("gendercd") = 2 Then iCol = 8
                Case 4
                    If row("gendercd") = 1 Then iCol = 9
                    If row("gendercd") = 2 Then iCol = 10
                Case 5
                    If row("gendercd") = 1 Then iCol = 11
                    If row("gendercd") = 2 Then iCol = 12
            End Select
            grid.SetText(iCol, iRow, row("quantity").ToString)
        Next
    End Sub

    Private Sub SaveLearnerInformation()
        ' Saving replaces every record for this college, campus, year and level 3, then inserts
        ' one record per cell that holds a non-zero whole number.
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 3 and surveyyear = " & gYear)
        Dim iCol As Integer = 0
        Dim iRow As Integer = 0
        Dim strDisplay As String = ""
        Dim gender As Integer = 0
        Dim race As Integer = 0
        Dim organisingField As Integer = 0

        For iRow = 4 To 15
            ' This is the inverse of the load mapping, so row 4 becomes field 1.
            organisingField = iRow - 3
            For iCol = 3 To 12
                ' Odd columns hold gender 1 and even columns hold gender 2.
                Select Case iCol
                    Case 3, 5, 7, 9, 11
                        gender = 1
                    Case 4, 6, 8, 10, 12
                        gender = 2
                End Select
                ' Columns pair up by race, so columns 9 and 10 are both race 4.
                Select Case iCol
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
                ' Col and Row must be set before Value is read, because Value returns the cell at
                ' that position.
                grid.Col = iCol
                grid.Row = iRow
                strDisplay = grid.Value.ToString
                ' Blank and zero cells insert nothing, so they reload as empty cells, and so does a
                ' cell that is not a whole number, which CInt could not convert.
                If strDisplay = "" Or strDisplay = "0" Or Not Integer.TryParse(strDisplay, Nothing) Then
                Else
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupOcc(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & organisingField & "," & race & "," & gender & ", 3," & gYear & "," & CInt(strDisplay) & ")")
                End If
            Next iCol
        Next iRow

    End Sub


    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = System.Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub


    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = System.Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmStudentRegistration2.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmStudentRegistration_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The navigation buttons call setStatus before Close. When gStatus is 0 at closing time,
        ' the whole application exits; otherwise resetStatus runs.
        If gStatus = 0 Then setStatus() : Application.Exit() Else resetStatus()
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Marks the data as unsaved, which enables saving and triggers the leave-without-saving
        ' question.
        cmdSave.BackColor = System.Drawing.Color.Yellow
    End Sub
   
End Class
