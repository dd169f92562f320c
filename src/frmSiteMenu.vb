' Lists a college's sites in a spreadsheet grid, saves edits to tbl_GeneralCollegeInformation,
' deletes a site with its rows in the per-campus tables, and lets the user pick one site before
' moving on to the main menu. GetSites fills the grid from row 4 with one site per line. SaveSites
' walks the grid, checks each row and passes complete rows to InsertCampus, then reloads. The
' yellow back colour of cmdSave marks unsaved edits: grid edits set it, saving clears it, and the
' remove and continue buttons check it. A grid click stores the selected site in the shared
' gCampusName and gCampusEMIS values, which cmdSites_Click needs before it opens the main menu.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class frmSiteMenu

    ''' <summary>
    ''' Holds the campus number as text between reading it from the grid and building the delete
    ''' statements; only DeleteCampus uses it.
    ''' </summary>
    Dim tempCampusEMIS As String = ""

    Private Sub frmSiteMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.Default
        ' No site is selected until the user clicks a grid row, so cmdSites_Click refuses to
        ' continue until then.
        gCampusEMIS = 0
        Me.Text = "Data for College: " & gCollegeName & "   EMIS Number: " & gCollegeEMIS
        GetSites()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        SaveSites()
        Me.Cursor = Cursors.Default
        gCampusEMIS = 0
    End Sub

    Private Sub GetSites()
        ' Empties the rows shown before so that sites from an earlier, longer list don't remain
        ' below the new one.
        gridSites.ClearRange(1, 4, 4, 200, True)

        ' Campus number 0 is left out and sites are ordered by name. cmdRemove_Click runs the same
        ' query to check a line number, so both must keep this filter and order.
        Dim tblSites As DataTable = ExecuteResultQuery("Select * from tbl_generalCollegeInformation  where [CollegeEmisNumber] = " & gCollegeEMIS & " and [campusnumber] <> 0 order by [campusname]")
        Dim nRow As Integer = 4
        Dim nCount As Integer = 0

        For Each sdr As DataRow In tblSites.Rows
            gridSites.SetText(1, nRow, CStr(nRow - 3))
            gridSites.SetText(2, nRow, CStr(sdr("Campusnumber")))
            gridSites.SetText(3, nRow, CStr(sdr("CampusName")))
            gridSites.SetText(4, nRow, CStr(sdr("Province")))
            nRow += 1
        Next
    End Sub

    Private Sub SaveSites()
        Dim sSQL As String = ""
        Dim nCampusCount As Integer = 4
        Dim nRow As Integer = 0
        Dim vEmisNumber As String = ""
        Dim vcampusName As String = ""
        Dim sprovnumber As String = ""
        Dim vEmisNumber1 As String = ""
        Dim vcampusName1 As String = ""
        Dim vProvince1 As String = ""

        nCampusCount = 4
        ' Scans the whole editable block, rows 4 to 201, including blank rows.
        For nRow = 4 To 201
            'check that data entry lines up
            gridSites.Row = nRow
            gridSites.Col = 2
            vEmisNumber1 = gridSites.Value.ToString
            gridSites.Col = 3
            vcampusName1 = gridSites.Value.ToString
            gridSites.Col = 4
            vProvince1 = gridSites.Value.ToString
            'check if a row has data entered in one cell but not in all
            If (vEmisNumber1 = "" And (vcampusName1 <> "" Or vProvince1 <> "")) Or vEmisNumber1 <> "" And (vcampusName1 = "" Or vProvince1 = "") Then
                'we have discovered a row with less data than others
                BuildWarning(vEmisNumber1, vcampusName1, vProvince1, nRow)
                ' The save stops at the first incomplete row. Rows above it have already been
                ' written, and GetSites is skipped so the user's unsaved entries stay on screen and
                ' the Save button stays yellow.
                Exit Sub
            End If

            'Save Campus information
            gridSites.Col = 2
            ' The check above has already passed, so a non-blank number here means the row is
            ' complete.
            If gridSites.Value.ToString <> "" Then
                gridSites.Col = 2
                vEmisNumber = gridSites.Value.ToString
                gridSites.Col = 3
                vcampusName = gridSites.Value.ToString
                gridSites.Col = 4
                If gridSites.Value.ToString <> "" Then
                    ' The value IntToProv returns is what is stored as Province and later given to
                    ' ProvinceCD.
                    sprovnumber = IntToProv(gridSites.Value.ToString)
                Else
                    ShowMessage("You have a site without a province indicator. Please indicate the province before saving.", "User Message")
                    Exit Sub
                End If
                If vEmisNumber = "" And vcampusName <> "" Then
                    ShowMessage("Please enter a UNIQUE site number for each site.", "User Message")
                    Exit Sub
                Else
                    ' A name of only spaces passes the blank check above but has length 0 after
                    ' Trim, so that row is not saved.
                    vcampusName = Trim(vcampusName)
                    If vcampusName.Length <> 0 Then
                        ' InsertCampus takes the site number as Double, so the text is converted
                        ' here and must be numeric.
                        InsertCampus(vEmisNumber, gCollegeEMIS, vcampusName, sprovnumber)
                        cmdSites.BackColor = Color.Yellow
                    End If
                End If
            End If
        Next
        ' Giving Save the Exit button's colour clears the unsaved marker. The reload re-sorts
        ' sites by name, so line numbers can change after a save.
        cmdSave.BackColor = cmdExit.BackColor
        GetSites()
    End Sub

    ''' <summary>
    ''' Inserts or updates by college number plus campus number, so a repeated site number updates
    ''' the existing row rather than adding a second one.
    ''' </summary>
    Private Sub InsertCampus(ByVal vcampusEmis As Double, ByVal vcollegeEmis As Double, ByVal vcampusname As String, ByVal vprovince As String)
        Dim tblExisting As New DataTable
        tblExisting = ExecuteResultQuery("Select * FROM tbl_GeneralCollegeInformation WHERE [CollegeEMISNumber] = " & vcollegeEmis & " and campusnumber =" & vcampusEmis)
        If tblExisting.Rows.Count <> 0 Then
            ' The update branch sets only the college name, site name and province. surveyyear and
            ' ProvinceCD keep their stored values.
            ExecuteNonResultQuery("UPDATE tbl_GeneralCollegeInformation SET collegename = '" & safesql(gCollegeName) & "', " & _
                                   "CampusName ='" & safesql(vcampusname) & "', " & _
                                   "Province = '" & vprovince & "'" & _
                                  " WHERE CollegeEMISNumber = " & vcollegeEmis & " and campusnumber = " & vcampusEmis)
        Else
            Dim sSQL As String
            Dim ssql1 As String
            Dim svalue As String

            sSQL = "COllegename, CollegeEmisNumber,CampusName,Province,campusnumber,surveyyear,ProvinceCD"
            ' A new row takes gYear as its survey year and a code derived from the province text;
            ' for example "GP" gives 7.
            svalue = "'" & safesql(gCollegeName) & "'," & vcollegeEmis & ",'" & safesql(vcampusname) & "','" & vprovince & "'," & vcampusEmis & "," & gYear & "," & ProvinceCD(vprovince)
            ssql1 = "insert into tbl_GeneralCollegeInformation (" & sSQL & ") values (" & svalue & ")"
            ExecuteNonResultQuery(ssql1)
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ExitApplication()
    End Sub

    ''' <summary>
    ''' Reads the active row's name from column 3 and number from column 2. A blank name, or a
    ''' number that is not an integer, leaves gCampusEMIS at 0, meaning no site is selected.
    ''' </summary>
    Private Sub SetCampusName()
        Dim nRow As Integer = gridSites.ActiveRow
        gridSites.Col = 3
        gridSites.Row = nRow
        gCampusName = gridSites.Value
        If gCampusName = "" Then
            gCampusEMIS = 0
        Else
            gridSites.Col = 2
            gridSites.Row = nRow
            If Integer.TryParse(gridSites.Value.ToString, gCampusEMIS) = False Then
                gCampusEMIS = 0
            End If
        End If
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' Heads the printout with the college name and number. Margins are given in the grid's
        ' print units.
        gridSites.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        gridSites.PrintMarginTop = 530
        gridSites.PrintMarginLeft = 490
        gridSites.PrintSheet()
    End Sub

    Private Sub txtRow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRow.TextChanged
        txtRow.Text = txtRow.Text.Replace(".", "")
        If txtRow.Text.IndexOf("0") = 0 Then
            txtRow.Text = ""
        End If
        Try
            If txtRow.Text <> "" Then
                ' CInt is only a validity test: text it cannot convert, such as letters, triggers
                ' the message and clears the box.
                Dim x As Integer = CInt(txtRow.Text)
            End If
        Catch ex As Exception
            ShowMessage("Only integers can be entered.", "User Message")
            txtRow.Clear()
        End Try
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        If txtRow.Text = "" Then
            ShowMessage("Please enter a grid line number to remove data.", "User Message")
        Else
            ' Grid line n sits at grid row n + 3. The count comes from a fresh query, so a line
            ' beyond the number of stored sites is rejected.
            Dim nRow As Integer = CInt(txtRow.Text) + 3
            Dim tblSites As DataTable = ExecuteResultQuery("Select * from tbl_generalCollegeInformation  where [CollegeEmisNumber] = " & gCollegeEMIS & " and [campusnumber] <> 0 order by [campusname]")
            If nRow - 3 > tblSites.Rows.Count Then
                ShowMessage("Please select the valid Site or correct row to continue.", "User Message")
                txtRow.Clear()
            Else
                If ShowQuestion("All data of the selected Site will permanently be removed from the Database. Are you sure you want to continue.", "Data has NOT been Saved") Then
                    DeleteCampus()
                    ' Clears a wider block than GetSites does before the reload.
                    gridSites.ClearRange(1, 4, 500, 500, True)
                    GetSites()
                    txtRow.Clear()
                End If
                ' Save turns yellow whether or not the user confirmed the removal.
                cmdSave.BackColor = Color.Yellow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the campus number from column 2 of the grid row for the line in txtRow. Text that is
    ''' not a number leaves the tables untouched. CStr of the parsed Double normalises it, so "012"
    ''' becomes "12" in the statements.
    ''' </summary>
    Public Sub DeleteCampus()
        gridSites.Row = CInt(txtRow.Text) + 3
        gridSites.Col = 2
        tempCampusEMIS = gridSites.Value.ToString
        Dim nCampusNumber As Double
        If Not Double.TryParse(tempCampusEMIS, nCampusNumber) Then Exit Sub
        tempCampusEMIS = CStr(nCampusNumber)
        Me.Cursor = Cursors.WaitCursor

        ' Removes the site row first, then that campus's rows in each per-campus table, all
        ' matched on college and campus number.
        ExecuteNonResultQuery("Delete from tbl_GeneralCollegeInformation where collegeemisnumber = " & gCollegeEMIS & " and campusnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_Numberstaff where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_personnel where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_SETAaccreditation where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_SNEstudentEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentAgeEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentCategories where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentDistribution where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentPopulationGroupNCV where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentPopulationGroupNSC where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ExecuteNonResultQuery("Delete from tbl_StudentRegistration where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & tempCampusEMIS)
        ' These last four statements pass both numbers as separate parameter values instead of
        ' building them into the SQL text.
        ExecuteNonResultQuery("Delete from tbl_AnnexureA where collegeemisnumber = ? and campusemisnumber = ?", gCollegeEMIS, nCampusNumber)
        ExecuteNonResultQuery("Delete from tbl_QualificationEnrolment where collegeemisnumber = ? and campusemisnumber = ?", gCollegeEMIS, nCampusNumber)
        ExecuteNonResultQuery("Delete from tbl_ShortCourses where collegeemisnumber = ? and campusemisnumber = ?", gCollegeEMIS, nCampusNumber)
        ExecuteNonResultQuery("Delete from tbl_StudentEnrolmentInternational where collegeemisnumber = ? and campusemisnumber = ?", gCollegeEMIS, nCampusNumber)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdSites_Click(sender As Object, e As EventArgs) Handles cmdSites.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        ' Even after the user agrees to continue without saving, a yellow Save button still blocks
        ' leaving. The main menu opens only when a site is selected and no edit is pending.
        If gCampusEMIS <> 0 Then
            If cmdSave.BackColor <> Color.Yellow Then
                frmMainMenu.Show()
                setStatus()
                Me.Close()
            Else
                ShowMessage("You must first save your data before you can continue.", "User Message")
            End If
        Else
            ShowMessage("Please select a campus name to proceed.", "User Message")
        End If
    End Sub

    ''' <summary>
    ''' Selecting a site with a name or number marks the continue button yellow. Clicking an empty
    ''' row resets its colour.
    ''' </summary>
    Private Sub gridSites_ClickEvent(sender As Object, e As AxFPSpread._DSpreadEvents_ClickEvent) Handles gridSites.ClickEvent
        SetCampusName()
        If gCampusName <> "" Or gCampusEMIS <> 0 Then
            cmdSites.BackColor = Color.Yellow
        Else
            cmdSites.BackColor = cmdExit.BackColor
        End If
    End Sub

    Private Sub gridSites_Advance(sender As Object, e As AxFPSpread._DSpreadEvents_AdvanceEvent) Handles gridSites.Advance
        ' Moving between cells counts as an unsaved change.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub gridSites_EditChange(sender As Object, e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridSites.EditChange
        cmdSave.BackColor = Color.Yellow
        cmdSites.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' The outcome depends on gStatus at close time. At 0, closing the form ends the whole
    ''' application. cmdSites_Click calls setStatus before it closes this form.
    ''' </summary>
    Private Sub frmSiteMenu_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    ''' <summary>
    ''' The province message comes first. A row with a number and province but no name shows no
    ''' message, yet SaveSites still stops at it.
    ''' </summary>
    Private Sub BuildWarning(ByVal num As String, ByVal name As String, ByVal prov As String, ByVal vrow As Integer)
        Dim message As String = ""
        If prov = "" Then
            message = "You have a site without a province indicator. Please indicate the province before saving."
            ShowMessage(message, "User Message")
        ElseIf num = "" Then
            message = "Please enter a UNIQUE site number for each site."
            ShowMessage(message, "User Message")
        End If
    End Sub

    ''' <summary>
    ''' Maps a two-letter province code to the integer saved in the ProvinceCD column. Any other
    ''' text, including an empty string, returns 0.
    ''' </summary>
    Private Function ProvinceCD(ByVal vprovince As String) As Integer
        Select Case vprovince
            Case "EC"
                Return 2
            Case "FS"
                Return 4
            Case "GP"
                Return 7
            Case "KZ"
                Return 5
            Case "LP"
                Return 9
            Case "MP"
                Return 8
            Case "NC"
                Return 3
            Case "NW"
                Return 6
            Case "WC"
                Return 1
            Case Else
                Return 0
        End Select
    End Function

End Class
