''' <summary>
''' A form that shows, edits and stores counts per country code in tbl_AnnexureA for the current
''' college, campus and survey year, using a grid with male counts in column 2 and female counts in
''' column 5. The grid is filled on load and again after each save. Any grid edit turns the Save
''' button yellow, and that colour is the only unsaved-changes flag. Save does nothing unless the
''' button is yellow, and the navigation buttons ask for confirmation while it is. When the form
''' closes, the whole application exits if gStatus is 0; otherwise resetStatus is called.
''' </summary>
Public Class frmAnnexure

    '*******************************************************************************************
    '*******************************************************************************************
    '
    ' NO VALIDATION REQUIRED FOR THIS FORM
    '*******************************************************************************************
    '*******************************************************************************************
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        Dim msg As String
        ' The yellow back colour comes only from grid_EditChange. A ShowQuestion result of 0
        ' cancels the move and keeps this form open with its edits.
        If cmdSave.BackColor = Color.Yellow Then ' unsaved data
            msg = "You have NOT saved your data" & vbCrLf
            msg = msg & "Are you sure you want to continue without saving?"
            If ShowQuestion(msg, "Data has NOT been Saved") = 0 Then
                Exit Sub
            End If
        End If
        ' setStatus runs before Close, so its effect is already in place when FormClosing checks
        ' gStatus.
        frmSNELearners.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        Dim msg As String
        If cmdSave.BackColor = Color.Yellow Then ' unsaved data
            msg = "You have NOT saved your data" & vbCrLf
            msg = msg & "Are you sure you want to continue without saving?"
            If ShowQuestion(msg, "Data has NOT been Saved") = 0 Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim msg As String
        If cmdSave.BackColor = Color.Yellow Then ' unsaved data
            msg = "You have NOT saved your data" & vbCrLf
            msg = msg & "Are you sure you want to continue without saving?"
            If ShowQuestion(msg, "Data has NOT been Saved") = 0 Then
                Exit Sub
            End If
        End If
        frmAnnexure2.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        If cmdSave.BackColor <> Color.Yellow Then 'no changes
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Reloading right after saving makes the grid show exactly what was stored, so zero or
        ' non-numeric cells come back blank.
        SaveAnnexure()
        GetAnnexure()
        Me.Cursor = Cursors.Default
        ' Clearing the yellow colour marks the data as saved, so navigation stops prompting and
        ' Save becomes a no-op until the next edit.
        cmdSave.BackColor = DefaultBackColor
    End Sub

    Private Sub SaveAnnexure()
        'Annexure A - 3a to 3r are on rows 4 - 33' Male on col 2, female on col 5
        ' update table with non zero values
        Dim rowNo As Integer = 0
        Dim sql(6) As String
        Dim strFemale As String = ""
        Dim strMale As String = ""
        Dim maleQuantity As Integer = 0
        Dim femaleQuantity As Integer = 0
        Dim mCountry As Integer = 0
        Dim fCountry As Integer = 0
        ' Delete-then-insert replaces the whole stored set for codes 1 to 60 in one pass, so cells
        ' cleared in the grid disappear from the table. Rows with CountryCD 61 or above are left
        ' untouched.
        sql(0) = "Delete * from tbl_AnnexureA where CollegeEmisNumber = "
        sql(1) = gCollegeEMIS
        sql(2) = " and CampusEmisnumber = "
        sql(3) = gCampusEMIS
        sql(4) = " and SurveyYear = "
        sql(5) = gYear
        sql(6) = " and CountryCD < 61"
        ExecuteNonResultQuery(String.Concat(sql))
        strFemale = ""
        strMale = ""
        mCountry = 0
        fCountry = 0
        maleQuantity = 0
        femaleQuantity = 0
        ' Each grid row holds two codes. The male code is row minus 3 (row 4 gives 1, row 33 gives
        ' 30). The female code is row plus 27 (row 4 gives 31, row 33 gives 60).
        For rowNo = 4 To 33
            grid.Row = rowNo
            grid.Col = 2
            strMale = grid.Value.ToString
            ' When the text is not an integer, such as an empty cell, TryParse sets the quantity
            ' to 0, so no insert is made for that cell. Only zero is skipped, so a negative number
            ' is still inserted.
            Integer.TryParse(strMale, maleQuantity)
            grid.Col = 5
            strFemale = grid.Value.ToString
            Integer.TryParse(strFemale, femaleQuantity)
            If maleQuantity <> 0 Then
                mCountry = rowNo - 3
                ' ReDim without Preserve gives a fresh 11-slot array for each insert. The integer
                ' slots are converted to text when concatenated.
                ReDim sql(10)
                sql(0) = "Insert into tbl_AnnexureA(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)VALUES("
                sql(1) = gCollegeEMIS
                sql(2) = ","
                sql(3) = gCampusEMIS
                sql(4) = ","
                sql(5) = gYear
                sql(6) = ","
                sql(7) = mCountry
                sql(8) = ","
                sql(9) = maleQuantity
                sql(10) = ")"
                ExecuteNonResultQuery(String.Concat(sql))
            End If
            If femaleQuantity <> 0 Then
                fCountry = rowNo + 27
                ReDim sql(10)
                sql(0) = "Insert into tbl_AnnexureA(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)VALUES("
                sql(1) = gCollegeEMIS
                sql(2) = ","
                sql(3) = gCampusEMIS
                sql(4) = ","
                sql(5) = gYear
                sql(6) = ","
                sql(7) = fCountry
                sql(8) = ","
                sql(9) = femaleQuantity
                sql(10) = ")"
                ExecuteNonResultQuery(String.Concat(sql))
            End If
        Next
    End Sub

    Private Sub GetAnnexure()
        ' Populate the current values on grid
        ' Annexure A - 3a to 3r are on rows 4 - 33' Male on col 2, female on col 5
        Dim sql(6) As String
        ' Both data columns are blanked first, so a code with no stored row shows empty rather
        ' than keeping a stale value.
        grid.ClearRange(2, 4, 2, 33, True)
        grid.ClearRange(5, 4, 5, 33, True)
        Dim dt As DataTable
        sql(0) = "Select * from tbl_AnnexureA where CollegeEmisNumber = "
        sql(1) = gCollegeEMIS
        sql(2) = " and CampusEmisnumber = "
        sql(3) = gCampusEMIS
        sql(4) = " and SurveyYear = "
        sql(5) = gYear
        sql(6) = " and CountryCD < 61"
        dt = ExecuteResultQuery(String.Concat(sql))
        Dim dr As DataRow
        Dim Target As Integer
        Dim countryCD As Integer
        For Each dr In dt.Rows
            countryCD = dr.Item("CountryCD").ToString
            ' This reverses the save mapping. Code 5 goes to row 8 in the male column, and code 31
            ' goes to row 4 in the female column (31 minus 27).
            If countryCD >= 1 And countryCD <= 30 Then 'male
                Target = CInt(dr.Item("CountryCD").ToString) + 3
                ' A stored quantity of 0 is left blank, matching how an empty cell is saved.
                If dr.Item("Quantity") = "0" Then
                Else
                    grid.SetText(2, Target, dr.Item("Quantity").ToString)
                End If
            ElseIf countryCD >= 31 And countryCD <= 60 Then ' female
                Target = CInt(dr.Item("CountryCD").ToString) - 27
                If dr.Item("Quantity") = "0" Then
                Else
                    grid.SetText(5, Target, dr.Item("Quantity").ToString)
                End If

            End If
        Next
    End Sub
    Private Sub frmAnnexure_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Annexure A - 3a to 3r are on rows 4 - 33' Male on col 2, female on col 5
        ' These are ref at 3N PSL 1 - 30 add 3 for Male, 31 - 60 subtract 27 for Female
        GetAnnexure()
    End Sub

    Private Sub frmAnnexure_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing with gStatus at 0 ends the whole application. Any other value only calls
        ' resetStatus, letting the newly shown form stay open.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(sender As System.Object, e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any in-cell edit marks the data unsaved, even if the value ends up unchanged.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cmdPrintPage_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrintPage.Click
        ' The printed page is headed with the college name and EMIS number, with fixed top and
        ' left margins.
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub
End Class
