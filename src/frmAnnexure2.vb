''' <summary>
''' Edits a 30-row, two-column block of quantities in a spreadsheet grid and stores it in
''' tbl_AnnexureA for the college, campus and survey year held in globals. Any grid edit turns the
''' Save button yellow, and that colour is the unsaved-changes flag checked by Save and by every
''' navigation button. Saving deletes all CountryCD values from 61 to 120 for this college, campus
''' and year, then inserts one row per nonzero cell. It then reloads the grid through the same
''' row-to-code mapping, so both directions have to stay in step.
''' </summary>
Public Class frmAnnexure2
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' A yellow Save button means there are unsaved edits, and answering no to the prompt keeps
        ' the user on this form.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & Chr(13) + _
            Chr(10) & "Are you sure you want to continue without saving?", _
            "Data has NOT been Saved") = False Then Exit Sub
        End If

        frmAnnexure.Show()
        ' setStatus runs before Close, and Close raises FormClosing, which reads gStatus.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & Chr(13) + _
            Chr(10) & "Are you sure you want to continue without saving?", _
            "Data has NOT been Saved") = False Then Exit Sub
        End If

        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & Chr(13) + _
            Chr(10) & "Are you sure you want to continue without saving?", _
            "Data has NOT been Saved") = False Then Exit Sub
        End If

        frmAnnexure3.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' With no edits since the last load or save, the database is left untouched.
        If cmdSave.BackColor <> Color.Yellow Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        SaveAnnexure()
        ' Reloading makes the grid show exactly what was stored, so a non-numeric or zero cell
        ' comes back blank.
        GetAnnexure()
        Me.Cursor = Cursors.Default
        ' Restoring the default colour clears the unsaved flag.
        cmdSave.BackColor = Control.DefaultBackColor
    End Sub


    Private Sub SaveAnnexure()
        Dim vRowString As String
        Dim vColString1, vColString2 As String
        Dim vRow, vCountryCD1, vCountryCD2, vValue1, vValue2 As Integer

        vRow = 0
        vRowString = ""
        vColString1 = ""
        vColString2 = ""
        vCountryCD1 = 0
        vCountryCD2 = 0
        vValue1 = 0
        vValue2 = 0


        ' The whole 61–120 range is removed first, so a cell that was emptied or set to zero loses
        ' its old row, because only nonzero values are inserted again below.
        ExecuteNonResultQuery("Delete * from tbl_AnnexureA " & _
            "where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & " and " & _
            "SurveyYear = " & gYear & " and CountryCD > 60  and CountryCD < 121")

        For vRow = 4 To 33
            grid.Row = vRow
            grid.Col = 2
            vColString1 = grid.Value.ToString()
            ' TryParse leaves vValue1 at 0 for text that is not a number, so that cell is skipped.
            Integer.TryParse(vColString1, vValue1)
            grid.Col = 5
            vColString2 = grid.Value.ToString()
            Integer.TryParse(vColString2, vValue2)

            If vValue1 <> 0 Then
                ' Column 2 of grid rows 4–33 maps to codes 61–90, so row 4 gives 61 and row 33
                ' gives 90.
                vCountryCD1 = vRow + 57
                ExecuteNonResultQuery("Insert into tbl_AnnexureA(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)" & _
                        "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & vCountryCD1 & "," & vValue1 & ")")
            End If
            If vValue2 <> 0 Then
                ' Column 5 maps to codes 91–120, so row 4 gives 91 and row 33 gives 120.
                vCountryCD2 = vRow + 87
                ExecuteNonResultQuery("Insert into tbl_AnnexureA(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)" & _
                        "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & vCountryCD2 & "," & vValue2 & ")")
            End If
        Next vRow
    End Sub

    Private Sub GetAnnexure()
        Dim vDataTable As DataTable = Nothing
        Dim vDataRow As DataRow = Nothing
        Dim vCD As Integer
        Dim vCountryCD As Integer

        ' Both value columns are cleared over rows 4–33 so that codes with no stored row show
        ' blank.
        grid.ClearRange(2, 4, 2, 33, True)
        grid.ClearRange(5, 4, 5, 33, True)

        vDataTable = ExecuteResultQuery("Select * from tbl_AnnexureA " & _
                                            "where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & _
                                            " and SurveyYear = " & gYear & " and CountryCD > 60 and CountryCD < 121")

        For Each vDataRow In vDataTable.Rows
            vCountryCD = vDataRow("CountryCD").ToString()

            ' This reverses the save mapping, so code 75 lands in row 18 of column 2 and code 100
            ' in row 13 of column 5.
            If vCountryCD >= 61 And vCountryCD <= 90 Then
                vCD = CType(vDataRow("CountryCD").ToString(), Integer) - 57
                ' A stored zero is left as a blank cell.
                If vDataRow("Quantity") = "0" Then
                Else
                    grid.SetText(2, vCD, vDataRow("Quantity").ToString())
                End If
            ElseIf vCountryCD >= 91 And vCountryCD <= 120 Then
                vCD = CType(vDataRow("CountryCD").ToString(), Integer) - 87
                If vDataRow("Quantity") = "0" Then
                Else
                    grid.SetText(5, vCD, vDataRow("Quantity"))
                End If
            End If
        Next
    End Sub

    Private Sub frmAnnexure2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Pressing Enter acts as the Next button.
        Me.AcceptButton = cmdNext
        GetAnnexure()
    End Sub

    Private Sub frmAnnexure2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When gStatus is 0, closing this form ends the whole application; otherwise resetStatus
        ' runs.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Every keystroke in a cell marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' The printed header names the college and its EMIS number.
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub
End Class
