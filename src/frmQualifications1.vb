''' <summary>
''' Shows and edits the first page of an educator's qualifications, held in the grid gridQual, for
''' the educator gEducatorID and the year gYear. On load, each stored code ticks column 3 of its
''' grid row and colours column 2 yellow. A click in column 3 of a qualification row turns cmdSave
''' yellow, and that colour is the only unsaved-changes flag. Saving deletes this page's codes,
''' re-inserts the ticked rows and reloads. Each navigation button checks the flag, shows another
''' form, calls setStatus and closes this form.
''' </summary>
Public Class frmQualifications1

    Private Sub cmdStaffList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStaffList.Click

        ' A yellow cmdSave means unsaved ticks; if the user declines, the handler exits and the
        ' form stays open.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & _
                            "Are you sure you want to continue without saving?", _
                            "Data has NOT been Saved") = False Then Exit Sub
        End If

        ' The next form is shown before this one closes, and setStatus runs before Close, so
        ' FormClosing sees the updated status.
        frmSelectEducator.Show()
        setStatus()
        Me.Close()

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & _
                            "Are you sure you want to continue without saving?", _
                            "Data has NOT been Saved") = False Then Exit Sub
        End If

        frmQualifications2.Show()
        setStatus()
        Me.Close()

    End Sub

    Private Sub SaveLecturerQualifications()

        Dim SQL As String
        Dim strResponse As String = ""
        Dim intQualificationCD As Integer = 0
        ' Only codes below 31 are deleted, so codes saved from the second page survive. Single
        ' quotes in the ID are doubled to keep the SQL literal intact.
        SQL = "Delete from  tbl_Lecturer_qualificationtypes where IDnumber = '" & Replace(gEducatorID, "'", "''") & _
              "' and qualificationCD < 31 and datayear = " & gYear
        ExecuteNonResultQuery(SQL)

        ' Column 3 holds the tick as "1" or "0", and column 1 holds the qualification code. A
        ' ticked row with an empty column 1 inserts nothing.
        For intRow = 3 To 35
            gridQual.Row = intRow
            gridQual.Col = 3
            strResponse = gridQual.Value.ToString
            If strResponse = "1" Then
                gridQual.Col = 1
                gridQual.Row = intRow
                strResponse = gridQual.Value.ToString
                If Not strResponse = "" Then
                    Integer.TryParse(strResponse, intQualificationCD)
                    SQL = "insert into tbl_Lecturer_qualificationtypes" & _
                          "(NatEMIS,datayear,IDNumber,qualificationCD)" & _
                          "VALUES(" & gCollegeEMIS & "," & gYear & ",'" & _
                          Replace(gEducatorID, "'", "''") & "'," & intQualificationCD & ")"
                    ExecuteNonResultQuery(SQL)
                End If
            ElseIf strResponse = "0" Then
                ' Row still points at intRow from the start of the loop, so this removes the
                ' yellow mark from the unticked row's column 2.
                gridQual.Col = 2
                gridQual.BackColor = Color.White
            End If
        Next

    End Sub

    Private Sub GetLecturerQualifications()

        Dim SQL As String
        Dim row As DataRow
        Dim intRow As Integer
        ' Column 3 of rows 3 to 35 is cleared first, so only codes still in the table show as
        ' ticked after a reload. Column 2 colours are not reset here.
        gridQual.ClearRange(3, 3, 35, 3, True)

        SQL = "select * from tbl_Lecturer_qualificationtypes where IDnumber = '" & Replace(gEducatorID, "'", "''") & _
              "' and datayear = " & gYear

        For Each row In ExecuteResultQuery(SQL).Rows

            ' Maps qualificationCD to grid row, skipping rows 5, 20 and 25: codes 1-2 go to rows
            ' 3-4, 3-16 to rows 6-19, 17-20 to rows 21-24, and 21-30 to rows 26-35. For example,
            ' code 17 lands on row 21. Codes from 31 on belong to the second page and are skipped.
            Select Case CInt(row.Item("qualificationCD").ToString)

                Case 1, 2

                    intRow = CInt(row.Item("qualificationCD").ToString) + 2

                Case 3 To 16

                    intRow = CInt(row.Item("qualificationCD").ToString) + 3


                Case 17 To 20

                    intRow = CInt(row.Item("qualificationCD").ToString) + 4

                Case 21 To 30

                    intRow = CInt(row.Item("qualificationCD").ToString) + 5

                Case Else

                    Continue For

            End Select

            ' Each matching record ticks column 3 and marks the label column yellow. Two records
            ' with the same code land on the same row.
            gridQual.SetText(3, intRow, "1")
            gridQual.Col = 2
            gridQual.Row = intRow
            gridQual.BackColor = Color.Yellow

        Next

    End Sub

    Private Sub frmQualifications1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The wait cursor covers the database read and grid fill.
        Me.Text = "Lecturer Qualifications ID Number: " & gEducatorID
        Me.Cursor = Cursors.WaitCursor

        GetLecturerQualifications()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' With no pending change, a click does nothing. After saving, the grid is reloaded from
        ' the table, and copying cmdStaffList's colour clears the flag.
        If cmdSave.BackColor = Color.Yellow Then
            Me.Cursor = Cursors.WaitCursor
            SaveLecturerQualifications()
            GetLecturerQualifications()
            Me.Cursor = Cursors.Default
            cmdSave.BackColor = cmdStaffList.BackColor
        End If

    End Sub

    Private Sub frmQualifications1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' When gStatus is 0, closing the form ends the whole application. Otherwise resetStatus
        ' runs.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If

    End Sub

    Private Sub gridQual_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridQual.EditChange


    End Sub

    Private Sub gridQual_Change(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_ChangeEvent) Handles gridQual.Change


    End Sub

    Private Sub gridQual_ClickEvent(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_ClickEvent) Handles gridQual.ClickEvent

        ' Only column 3 of rows 3–4, 6–19, 21–24 and 26–35 sets the flag, the same rows the load
        ' mapping fills. Rows 5, 20 and 25 and other columns leave it unchanged.
        Select Case gridQual.ActiveCol

            Case 3

                Select Case gridQual.ActiveRow

                    Case 3, 4
                        cmdSave.BackColor = Color.Yellow

                    Case 6 To 19
                        cmdSave.BackColor = Color.Yellow

                    Case 21 To 24, 26 To 35
                        cmdSave.BackColor = Color.Yellow

                End Select

        End Select

        ' After any click, the grid's current cell moves to column 3 of the clicked row.
        gridQual.Row = gridQual.ActiveRow
        gridQual.Col = 3

    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        ' The printed header carries the college name and its EMIS number.
        gridQual.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString

        gridQual.PrintMarginTop = 530
        gridQual.PrintMarginLeft = 490

        gridQual.PrintSheet()

    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click

        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & _
                            "Are you sure you want to continue without saving?", _
                            "Data has NOT been Saved") = False Then Exit Sub
        End If

        ' Same unsaved-data check and close order as the other navigation buttons, going back to
        ' the educator data form.
        frmEducatorData.Show()
        setStatus()
        Me.Close()

    End Sub

End Class
