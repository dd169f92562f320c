' Lets the user edit four quantity cells in a spreadsheet grid and stores them in tbl_AnnexureA
' for the college, campus and survey year held in the g-prefixed globals. Grid rows 4 to 7 in
' column 2 map to CountryCD values 181 to 184. Saving replaces the stored rows above 180 and then
' reloads the grid, so it shows what the table now holds. The Save button's yellow back colour
' acts as the unsaved-changes flag: grid edits set it, saving clears it, and each navigation
' button asks for confirmation while it is set.
Imports System.Data.OleDb
Public Class frmAnnexure4

#Region "Menu Button Code"

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmAnnexure3.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Nothing is written unless an edit has turned the button yellow since the last save.
        If Not cmdSave.BackColor = Color.Yellow Then Exit Sub
        Cursor = Cursors.WaitCursor
        SaveAnnexure()
        GetAnnexure()
        Cursor = Cursors.Default
        cmdSave.BackColor = System.Windows.Forms.Control.DefaultBackColor

    End Sub

    Private Sub SaveAnnexure()

        ' Deletes every existing row above 180 first, so a cell that is now blank or zero leaves
        ' no old row behind.
        ExecuteNonResultQuery("Delete * from tbl_AnnexureA where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & " and SurveyYear = " & gYear & " and CountryCD > 180")
        Dim cellText As String = ""
        Dim countryCD As Integer = 0
        Dim gridRow As Integer
        Dim quantity As Integer
        For gridRow = 4 To 7
            grid.Col = 2
            grid.Row = gridRow
            cellText = grid.Value.ToString()
            quantity = 0
            Integer.TryParse(cellText, quantity)
            If Not quantity = 0 Then
                ' Row 4 becomes CountryCD 181 and row 7 becomes 184; zero or non-numeric cells are
                ' skipped, because TryParse leaves quantity at 0 for them.
                countryCD = gridRow + 177
                ExecuteNonResultQuery("Insert into tbl_AnnexureA" & _
       "(CollegeEmisNumber,CampusEmisnumber,SurveyYear,CountryCD,Quantity)" & _
       "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & countryCD & "," & quantity & ")")
            End If
        Next

    End Sub

    Private Sub GetAnnexure()
        ' Empties column 2, rows 4 to 7, so a code with no stored row shows blank rather than the
        ' previous value.
        grid.ClearRange(2, 4, 2, 7, True)

        Dim dt As DataTable = ExecuteResultQuery("Select * from tbl_AnnexureA where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & " and SurveyYear = " & gYear & " and CountryCD > 180")
        ' Sums Quantity over all CountryCD values, not only 181 to 184, for the total cell.
        Dim dtTotal As DataTable = ExecuteResultQuery("Select sum(Quantity) from tbl_AnnexureA where CollegeEmisNumber = " & gCollegeEMIS & " and CampusEmisnumber = " & gCampusEMIS & " and SurveyYear = " & gYear)
        For Each myRow As DataRow In dt.Rows

            ' Only codes 181 to 184 fall into cases 0 to 3, and each lands on grid row code minus
            ' 177; for example, 183 goes to row 6.
            Select Case CInt(myRow("CountryCD").ToString) - 181
                Case 0, 1, 2, 3
                    Dim gridRow As Integer = CInt(myRow("CountryCD").ToString) - 177
                    If myRow("Quantity") = "0" Then
                    Else
                        grid.SetText(2, gridRow, myRow("Quantity").ToString)
                    End If
            End Select
        Next
        For Each Row As DataRow In dtTotal.Rows
            ' Reads the unnamed sum column by the name Expr1000 and puts it in column 5, row 7.
            grid.SetText(5, 7, Row("Expr1000").ToString)
        Next

    End Sub

    Private Sub frmAnnexure4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetAnnexure()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmSelectEducator.Show()
        ' setStatus runs before Me.Close, so FormClosing, which branches on gStatus, runs after
        ' whatever setStatus has done.
        setStatus()
        Me.Close()
    End Sub
    Private Sub frmAnnexure4_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A gStatus of 0 ends the whole application; otherwise resetStatus is called and the
        ' application keeps running.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any cell edit marks the data as unsaved, which turns on the save and navigation checks.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

#End Region


End Class
