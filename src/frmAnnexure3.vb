''' <summary>
''' Edits quantities for a spreadsheet grid's rows 4 to 33 in columns 2 and 5, stored in
''' tbl_AnnexureA as CountryCD 121–150 and 151–180 for the global college, campus and year.
''' GetAnnexure fills the grid on load and after each save. SaveAnnexure deletes the whole code
''' range and reinserts the non-zero cells. A yellow Save button is the unsaved-changes flag: grid
''' edits set it, saving clears it, and the navigation buttons ask for confirmation while it is set.
''' </summary>
Public Class frmAnnexure3

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' Yellow is set by grid_EditChange, so this asks only when edits have not been saved.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" + ControlChars.CrLf + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmAnnexure2.Show()
        ' setStatus runs before Me.Close, so it comes before the gStatus check in the FormClosing
        ' handler.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" + ControlChars.CrLf + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Without pending edits there is nothing to save.
        If cmdSave.BackColor <> Color.Yellow Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        SaveAnnexure()
        ' Reloading shows what was actually stored; zero or unparsable cells come back blank.
        GetAnnexure()
        Me.Cursor = Cursors.Default
        ' Resetting the colour clears the unsaved flag.
        cmdSave.BackColor = System.Windows.Forms.Control.DefaultBackColor
    End Sub

    Private Sub SaveAnnexure()
        Dim lngRow As Integer
        ' Every code from 121 to 180 is deleted first, so a cell emptied by the user leaves no
        ' stale row; only non-zero cells are inserted again.
        ExecuteNonResultQuery("Delete * from tbl_AnnexureA where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & " and SurveyYear = " & gYear & " and CountryCD > 120  and CountryCD < 181")
        Dim strQtyPrg As String = ""
        Dim strQtyPrd As String = ""
        Dim lngQtyPrg As Integer = 0
        Dim lngQtyPrd As Integer = 0
        Dim lngCountryPrg As Integer = 0
        Dim lngCountryPrd As Integer = 0
        ' Thirty rows match the thirty codes in each column block.
        For lngRow = 4 To 33
            grid.Row = lngRow
            grid.Col = 2
            strQtyPrg = grid.Value.ToString
            ' TryParse sets the value to 0 when parsing fails, so a blank or non-numeric cell
            ' becomes 0 rather than keeping the previous row's number.
            Integer.TryParse(strQtyPrg, lngQtyPrg)
            grid.Col = 5
            strQtyPrd = grid.Value.ToString
            Integer.TryParse(strQtyPrd, lngQtyPrd)
            ' Nothing compared with an Integer means 0, so only non-zero quantities are inserted.
            If lngQtyPrg <> Nothing Then
                ' Row 4 gives 121 and row 33 gives 150.
                lngCountryPrg = lngRow + 117 ''tbl_AnnexureA tblcountry starting - 121
                ExecuteNonResultQuery("Insert into tbl_AnnexureA(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & lngCountryPrg & "," & lngQtyPrg & ")")
            End If
            If lngQtyPrd <> Nothing Then
                ' Row 4 gives 151 and row 33 gives 180.
                lngCountryPrd = lngRow + 147 ''tbl_AnnexureA tblcountry starting - 151
                ExecuteNonResultQuery("Insert into tbl_AnnexureA(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & lngCountryPrd & "," & lngQtyPrd & ")")
            End If
        Next
    End Sub

    Private Sub GetAnnexure()
        ''To clear grids before loading
        ''==============================
        grid.ClearRange(2, 4, 2, 33, True)
        grid.ClearRange(5, 4, 5, 33, True)
        ' Uses the same code range that SaveAnnexure deletes.
        Dim dt As DataTable = ExecuteResultQuery("Select * from tbl_AnnexureA where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & " and SurveyYear = " & gYear & " and CountryCD > 120  and CountryCD < 181")
        For Each row As DataRow In dt.Rows
            Dim countryCD As Integer = row("CountryCD").ToString
            If countryCD >= 121 And countryCD <= 150 Then
                ' This reverses the save mapping: code 121 − 117 is grid row 4.
                Dim lngCtryRowPRG = CInt(row("CountryCD").ToString()) - 117
                ' Zero quantities stay blank, matching the save, which skips zeros.
                If row("Quantity") = "0" Then
                    ''Leave blank cell
                Else
                    grid.SetText(2, lngCtryRowPRG, row("Quantity").ToString)
                End If
            ElseIf countryCD >= 151 And countryCD <= 180 Then
                ' Code 151 − 147 is grid row 4 in column 5.
                Dim lngCtryRowPRD = CInt(row("CountryCD").ToString()) - 147
                If row("Quantity") = "0" Then
                    ''Leave blank cell
                Else
                    grid.SetText(5, lngCtryRowPRD, row("Quantity").ToString)
                End If
            End If
        Next
    End Sub

    Private Sub frmAnnexure3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetAnnexure()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" + ControlChars.CrLf + "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If
        frmAnnexure4.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmAnnexure3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When gStatus is 0, closing this form exits the whole application; otherwise resetStatus
        ' is called.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any cell edit marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' The printed header names the college and its EMIS number.
        grid.PrintHeader = "TVET College " + gCollegeName + ": " + gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub
End Class
