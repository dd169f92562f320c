' Edits a grid of enrolment counts for each disability code and gender code, for the current
' college, campus and survey year held in globals. Grid columns 2 and 3 map to gender codes 1 and
' 2, and rows 4 to 19 map to disability codes 1 to 16. Loading the form fills the grid from
' tbl_SNEstudentEnrolment. Any edit turns the save button yellow, and that colour is the
' unsaved-changes flag checked by saving and by every navigation button. Saving replaces the
' stored rows for the campus and year with the grid contents, then reloads the grid.
Imports System.Data.OleDb
Public Class frmSNELearners

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' A yellow save button means there are unsaved edits, so the user must confirm before
        ' leaving or the click does nothing.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", _
                    "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        ' setStatus is called before Close because the FormClosing handler branches on gStatus
        ' when the form shuts.
        frmLearnerInformation3.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", _
                    "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' Saving only happens when there are unsaved edits, so a second click without new edits
        ' neither writes nor reloads.
        If cmdSave.BackColor <> Color.Yellow Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        SaveSNEStudents()
        ' Reloading shows what was actually stored, so cells that held zero or text that is not a
        ' whole number come back blank.
        GetSNEStudents()
        Me.Cursor = Cursors.Default
        ' Copying another button's colour clears the yellow unsaved flag.
        cmdSave.BackColor = cmdNext.BackColor

    End Sub

    Private Sub SaveSNEStudents()
        Dim c As Integer
        Dim r As Integer
        Dim iDisabilityCD As Integer
        Dim iGender As Integer
        Dim iQuantity As Integer
        Dim sValue As String

        'make sure the table is empty for that campus
        ExecuteNonResultQuery("Delete * from tbl_SNEstudentEnrolment where collegeemisnumber = " & gCollegeEMIS & _
                    " and campusemisnumber = " & gCampusEMIS & _
                    " and surveyyear = " & gYear)
        sValue = ""
        ' Deleting first and then inserting each cell means the grid fully replaces the stored
        ' rows for this campus and year.
        For c = 2 To 3 Step 1
            For r = 4 To 19 Step 1
                ' For example, grid row 4 gives disability code 1 and row 19 gives code 16.
                iDisabilityCD = r - 3

                ' Column 2 gives gender code 1 and column 3 gives gender code 2.
                Select Case c - 2
                    Case 0
                        iGender = 1
                    Case 1
                        iGender = 2
                End Select
                grid.Row = r
                grid.Col = c
                sValue = grid.Value.ToString
                iQuantity = 0
                ' If TryParse fails, iQuantity is set to 0, so text that is not a whole number
                ' is dropped like an empty cell.
                Integer.TryParse(sValue, iQuantity)
                ' Zero cells get no row, so a missing row reads back as a blank cell.
                If iQuantity = 0 Then
                Else

                    ExecuteNonResultQuery("Insert into tbl_SNEstudentEnrolment(CollegeEmisNumber,CampusEmisnumber,disabilityCD,GenderCD,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & _
                   "," & iDisabilityCD & "," & iGender & "," & gYear & "," & iQuantity & ")")

                End If


            Next 'r

        Next 'c


    End Sub


    Private Sub GetSNEStudents()

        Dim dr As DataRow
        Dim iRow As Integer
        Dim iColumn As Integer


        With grid
            ' Clears columns 2 to 3 and rows 4 to 19 before filling, so values from earlier edits
            ' do not stay in the grid.
            .ClearRange(2, 4, 3, 19, True)
            'get all the details from the table tbl_SNEStudentEnrolment
            Dim dtSNEStudentEnrolment As DataTable = ExecuteResultQuery("Select * from tbl_SNEstudentEnrolment where collegeemisnumber = " & _
                                                                        gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & _
                                                                        " and surveyyear = " & gYear)
            For Each dr In dtSNEStudentEnrolment.Rows
                ' This reverses the save mapping, for example disability code 5 goes to grid row
                ' 8.
                iRow = CInt(dr("disabilityCD") + 3)

                If dr("gendercd") = 1 Then
                    iColumn = 2
                End If
                If dr("gendercd") = 2 Then
                    iColumn = 3
                End If
                ' A stored quantity of zero leaves the cell blank.
                If dr("quantity") = 0 Then

                Else
                    .SetText(iColumn, iRow, dr("quantity"))
                End If


            Next


        End With

    End Sub


    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        With grid
            .PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
            .PrintMarginTop = 530
            .PrintMarginLeft = 490
            .PrintSheet()
        End With
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", _
                    "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmAnnexure.Show()
        setStatus()
        Me.Close()
    End Sub


    Private Sub frmSNELearners_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor

        GetSNEStudents()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmSNELearners_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When gStatus is False, closing the form ends the whole application. Otherwise
        ' resetStatus runs and the next form stays open.
        If gStatus = False Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any change to a cell marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cmdDefinitions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefinitions.Click
        ' The definitions form opens modally, so this form waits until it is closed.
        frmDisabilities.ShowDialog()
    End Sub
End Class
