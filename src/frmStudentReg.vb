''' <summary>
''' Shows a campus's student registration counts for the current survey year in a spreadsheet grid,
''' saves them back to tbl_StudentRegistration, and moves between the other survey forms. Grid rows
''' 3 to 8 stand for registration types 1 to 6, and columns 3 and 4 stand for gender codes 1 and 2.
''' GetRegistration and SaveRegistration use the same mapping in opposite directions. A yellow save
''' button is the only unsaved-changes marker: any grid edit sets it, and a successful save clears
''' it. Each navigation button asks before leaving while that marker is set, then opens the target
''' form, calls setStatus and closes this form.
''' </summary>
Public Class frmStudentReg
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' Only a yellow save button counts as unsaved data; if the user does not confirm, the form
        ' stays open unchanged.
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" + Chr(13) + Chr(10) + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = True Then
                Exit Sub
            End If
        End If
        ' The target form is shown before Me.Close, and closing raises FormClosing, which decides
        ' from gStatus whether the whole application exits.
        My.Forms.frmStudentTotals.Show()
        setStatus()
        Me.Close()
    End Sub
    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" + Chr(13) + Chr(10) + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = True Then
                Exit Sub
            End If
        End If
        My.Forms.frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub
    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        gridStudentRegistrations.PrintOrientation = FPSpread.PrintOrientationConstants.PrintOrientationLandscape
        ' The printed header joins the college name with its EMIS number, so each sheet identifies
        ' the college it belongs to.
        gridStudentRegistrations.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        gridStudentRegistrations.PrintMarginTop = 530
        gridStudentRegistrations.PrintMarginLeft = 490
        gridStudentRegistrations.PrintSheet()
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Clicking save with no pending edits does nothing.
        If cmdSave.BackColor = Color.Yellow Then
            Me.Cursor = Cursors.WaitCursor
            SaveRegistration()
            ' The cleared block, columns 3 to 4 and rows 3 to 8, is exactly the data area, so the
            ' reload shows only stored values and no leftover text.
            gridStudentRegistrations.ClearRange(3, 3, 4, 8, True)
            GetRegistration()
            Me.Cursor = Cursors.Default
            ' Copying the main menu button's colour drops the yellow marker, so navigation no
            ' longer prompts.
            cmdSave.BackColor = cmdMainMenu.BackColor
        End If
    End Sub
    Private Sub SaveRegistration()
        'This procedure will save the data on the grid to the database, the grid is populated with the Row being the type of registration
        'while the columns refer to the gender, col 3 = Males and col 4 = females.

        Dim registrationType As Integer
        Dim gender As Integer
        Dim s As String
        Dim value As Integer
        Dim rowNumber As Integer

        ' Every stored row for this college, campus and year is deleted first, so the inserts
        ' below fully replace that year's data.
        modDatabaseConnection.ExecuteNonResultQuery("Delete * from tbl_StudentRegistration" & _
                                                    " where collegeemisnumber = " & gCollegeEMIS & _
                                                    " and campusemisnumber = " & gCampusEMIS & _
                                                    " and surveyyear = " & gYear)

        gender = 0
        rowNumber = 0
        s = ""
        value = 0

        ' For example, row 5 and column 4 give registrationType 5 - 2 = 3 and gender 2.
        For rowNumber = 3 To 8
            For colNumber As Integer = 3 To 4
                Select Case colNumber
                    Case 3
                        gender = 1
                    Case 4
                        gender = 2
                End Select
                'Check what the row is for the type of registration
                registrationType = rowNumber - 2
                'Assign the row and col to identify what value from the grid to be stored on the database
                gridStudentRegistrations.Row = rowNumber
                gridStudentRegistrations.Col = colNumber
                'Retrieve the value from that cell on the grid
                s = gridStudentRegistrations.Value.ToString

                ' TryParse leaves value at 0 when the cell is empty or not a whole number, so such
                ' cells are skipped like zeros.
                Integer.TryParse(s, value)

                'If value is 0 then no need to save it, currently the database is recreated for the College and Campus on every save
                'therefore there is no need to store any 0 values on the database
                If value <> 0 Then
                    modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_StudentRegistration" & _
                                          "(CollegeEmisNumber,CampusEmisnumber,RegistrationTypeCD,GenderCD,SurveyYear,Quantity)" & _
                                          "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & registrationType & "," & gender & "," & gYear & "," & value & ")")
                End If
            Next
        Next
    End Sub
    Private Sub frmStudentReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Student Enrolment TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        GetRegistration()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub GetRegistration()
        Dim rowNumber As Integer = 0
        Dim col As Integer = 0
        Dim reg As DataTable
        reg = modDatabaseConnection.ExecuteResultQuery("Select * from tbl_studentregistration" & _
                                  " where collegeemisnumber = " & gCollegeEMIS & _
                                  " and campusemisnumber = " & gCampusEMIS & _
                                  " and surveyyear = " & gYear)

        For Each row As DataRow In reg.Rows
            ' Any gender code other than 1 is placed in column 4.
            If row("gendercd") = 1 Then
                col = 3 'male
            Else
                col = 4 'female

            End If
            ' This reverses the save mapping, so registration type 3 goes back to grid row 5.
            rowNumber = row("registrationtypecd") + 2
            ' A stored zero leaves its cell untouched.
            If row("quantity") = 0 Then
            Else
                gridStudentRegistrations.SetText(col, rowNumber, row("quantity").ToString)
            End If
        Next

    End Sub
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" + Chr(13) + Chr(10) + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = True Then
                Exit Sub
            End If
        End If
        My.Forms.frmOccQ.Show()
        setStatus()
        Me.Close()
    End Sub
    Private Sub frmStudentReg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A gStatus of 0 means the form is closing without navigation, so the whole application
        ' ends; otherwise resetStatus runs instead.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub
    Private Sub gridStudentRegistrations_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridStudentRegistrations.EditChange
        ' Any edit in the grid marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
