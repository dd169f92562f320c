''' <summary>
''' Shows a grid of staff counts for the current college, campus and survey year, lets the user edit
''' them, saves them back to tbl_NumberStaff, and moves to the previous or next form or the main
''' menu. A yellow Save button marks unsaved edits. Editing the grid turns it yellow. Saving clears
''' it, and each navigation button asks for confirmation while it is yellow. LoadStaffInfo fills the
''' grid on load and again after each save. SaveStaffInfo writes each positive cell of grid rows
''' 5–10 and columns 4–7 as one row.
''' </summary>
Public Class frmStaffInformation
    'EXIT OPTION
    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' The Save button's yellow colour is the unsaved-changes flag. If the user declines to
        ' leave, the form stays open and nothing is closed.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmMainMenu.Show()
        ' setStatus runs before Me.Close, so it runs ahead of the gStatus check in the FormClosing
        ' handler.
        Call setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmGeneralInformation.Show()
        Call setStatus()
        Me.Close()
    End Sub

    Private Sub frmStaffInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        LoadStaffInfo()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saving only happens when there are unsaved edits. Otherwise the click does nothing.
        If cmdSave.BackColor <> Color.Yellow Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        'SAVE
        Call SaveStaffInfo()

        ' Reloading clears the grid and refills it from the database, so the grid shows exactly
        ' what was stored. Cells that were zero or blank come back empty.
        LoadStaffInfo()

        Me.Cursor = Cursors.Default

        ' Copying the Main Menu button's colour removes the yellow flag.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub

    Private Sub SaveStaffInfo()
        ' The removal runs before any inserts in this save.
        DeleteRec("tbl_NumberStaff", 2, "", 0)

        Dim varGenderCD As Integer = 0
        Dim varAppointmentNatureCD As Integer = 0
        Dim varStaffCategoryCD As Integer = 0
        Dim varDurationCD As Integer = 0
        Dim varValue As Integer = 0

        Dim strSQL As String
        Dim strQuantity As String

        ' Each pair of rows shares a staff category code (1, 2 or 3). Odd rows get duration code 1
        ' and even rows get duration code 2.
        For intRow As Integer = 5 To 10
            Select Case intRow
                Case 5, 6
                    varStaffCategoryCD = 1
                Case 7, 8
                    varStaffCategoryCD = 2
                Case 9, 10
                    varStaffCategoryCD = 3
            End Select

            Select Case intRow
                Case 5, 7, 9
                    varDurationCD = 1
                Case 6, 8, 10
                    varDurationCD = 2
            End Select

            ' Columns 4–5 get appointment nature code 1 and columns 6–7 get code 2. Even columns
            ' get gender code 1 and odd columns get gender code 2.
            For intCol As Integer = 4 To 7
                Select Case intCol
                    Case 4, 5
                        varAppointmentNatureCD = 1
                    Case 6, 7
                        varAppointmentNatureCD = 2
                End Select

                Select Case intCol
                    Case 4, 6
                        varGenderCD = 1
                    Case 5, 7
                        varGenderCD = 2
                End Select


                gridStaffInfo.Row = intRow
                gridStaffInfo.Col = intCol

                strQuantity = gridStaffInfo.Value.ToString()
                ' TryParse sets varValue to 0 when the text is blank or not a whole number. Such
                ' cells, and cells of 0 or less, produce no row, and no value carries over from
                ' the previous cell.
                Integer.TryParse(strQuantity, varValue)

                If varValue > 0 Then
                    ' The values follow the listed fields by position: 0, nature, gender,
                    ' category, duration, quantity, year. For example, row 8, column 6 inserts 0,
                    ' 2, 1, 2, 2. LoadStaffInfo reads those same field positions back, which puts
                    ' the quantity on row 8, column 6 again.
                    strSQL = "INSERT INTO tbl_NumberStaff " & _
                                           "(CollegeEMISNumber, CampusEMISNumber, " & _
                                           "EmploymentCD,  DurationCD, AppointmentNatureCD, " & _
                                           "StaffCategoryCD, GenderCD, Quantity, SurveyYear) " & _
                                           "VALUES(" & _
                                           gCollegeEMIS & ", " & _
                                           gCampusEMIS & ", " & _
                                           "0 ," & _
                                           varAppointmentNatureCD & ", " & _
                                           varGenderCD & ", " & _
                                           varStaffCategoryCD & ", " & _
                                           varDurationCD & ", " & _
                                           varValue & ", " & _
                                           gYear & _
                                         ")"

                    Call ExecuteNonResultQuery(strSQL)
                End If

            Next

        Next

    End Sub

    Private Sub LoadStaffInfo()
        ' Clears the same data block that SaveStaffInfo reads, columns 4–7 by rows 5–10, so stale
        ' values never remain.
        gridStaffInfo.ClearRange(4, 5, 7, 10, True)

        Dim varGenderCD As Integer = 0
        Dim varAppointmentNatureCD As Integer = 0
        Dim varStaffCategoryCD As Integer = 0
        Dim varDurationCD As Integer = 0
        Dim varValue As Integer = 0
        Dim varColumn As Integer = 0
        Dim varRow As Integer = 0

        Dim objDataTableStaffInfo As DataTable

        ' The college and campus numbers are concatenated into the SQL, while the year is passed
        ' as a parameter.
        objDataTableStaffInfo = ExecuteResultQuery("SELECT * FROM tbl_NumberStaff " & _
                                                    "WHERE CollegeEMISNumber = " & gCollegeEMIS & _
                                                    " AND CampusEMISNumber = " & gCampusEMIS & " AND SurveyYear = ?", gYear)


        ' With no stored rows, the grid stays cleared.
        If objDataTableStaffInfo.Rows.Count = 0 Then Exit Sub

        Dim objDataRow As DataRow

        For Each objDataRow In objDataTableStaffInfo.Rows
            ' These assignments convert the text to Integer implicitly. A non-numeric field would
            ' raise an error here.
            varGenderCD = objDataRow("GenderCD").ToString()
            varAppointmentNatureCD = objDataRow("AppointmentNatureCD").ToString()
            varStaffCategoryCD = objDataRow("StaffCategoryCD").ToString()
            varDurationCD = objDataRow("DurationCD").ToString()
            varValue = objDataRow("Quantity").ToString()

            ' DurationCD and AppointmentNatureCD choose the column, matching how SaveStaffInfo
            ' wrote them. For example, 2 and 1 give column 6.
            If varDurationCD = 1 Then
                If varAppointmentNatureCD = 1 Then
                    varColumn = 4
                Else
                    varColumn = 5
                End If
            Else
                If varAppointmentNatureCD = 1 Then
                    varColumn = 6
                Else
                    varColumn = 7
                End If
            End If

            ' StaffCategoryCD and GenderCD choose the row. A category outside 1–3 leaves varRow
            ' unchanged from the previous record.
            If varStaffCategoryCD = 1 Then
                If varGenderCD = 1 Then
                    varRow = 5
                Else
                    varRow = 6
                End If
            Else
                If varStaffCategoryCD = 2 Then
                    If varGenderCD = 1 Then
                        varRow = 7
                    Else
                        varRow = 8
                    End If
                Else
                    If varStaffCategoryCD = 3 Then
                        If varGenderCD = 1 Then
                            varRow = 9
                        Else
                            varRow = 10
                        End If
                    End If
                End If
            End If

            ' SetText takes the column first, then the row.
            gridStaffInfo.SetText(varColumn, varRow, varValue.ToString())

        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmStudentTotals.Show()
        Call setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        Me.Cursor = Cursors.WaitCursor

        ' The printed header includes the college name and its EMIS number.
        gridStaffInfo.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString()
        gridStaffInfo.PrintMarginTop = 530
        gridStaffInfo.PrintMarginLeft = 490
        gridStaffInfo.PrintSheet()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmStaffInformation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A gStatus of 0 at close ends the whole application. Otherwise resetStatus is called.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub gridStaffInfo_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridStaffInfo.EditChange
        ' Any keystroke edit in the grid marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
