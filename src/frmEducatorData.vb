''' <summary>
''' Edits one staff member's personnel record in a spreadsheet grid, keyed by the global educator ID
''' and college EMIS number. On load, GetEducatorInformation reads the matching tbl_Personnel row
''' into fixed grid cells. Any typed edit turns the Save button yellow, and that colour is the only
''' unsaved-changes flag the form keeps. SaveEducatorInformation reads the same cells back, checks
''' the required fields, and updates the row if one exists or inserts a new one. The navigation
''' buttons confirm before discarding yellow-flagged changes, open the next form, call setStatus and
''' close, and the closing handler exits the application when gStatus is 0.
''' </summary>
Public Class frmEducatorData

    ''' <summary>
    ''' Goes back to the staff selection form; declining the prompt leaves this form open with its
    ''' edits intact.
    ''' </summary>
    Private Sub cmdStaffList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStaffList.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have not yet saved your data changes." & vbCrLf & "Are you sure you want to continue without saving?", "User Question?") Then
                Exit Sub
            End If
        End If
        frmSelectEducator.Show()
        ' setStatus runs before Close because the FormClosing handler branches on gStatus to
        ' choose between exiting the application and calling resetStatus.
        Call setStatus()
        Me.Close()
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        Call SaveEducatorInformation()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reads each field from its fixed grid cell and refuses to save when surname, initials or
    ''' citizen status is missing. It then chooses update or insert by looking up the ID within the
    ''' college. Code cells are written through Val, so a blank or non-numeric code becomes 0, and
    ''' text cells pass through safesql before being quoted.
    ''' </summary>
    Private Sub SaveEducatorInformation()
        Dim dt As DataTable
        Dim sRace As String
        Dim sID As String
        Dim sAge As String
        Dim sDisabilityDetails As String
        Dim sInitials As String
        Dim sTitle As String
        Dim sCategory As String
        Dim sSignificantOther As String
        Dim sProfBody As String
        Dim sProfBodyName As String
        Dim sSurname As String
        Dim sGender As String
        Dim sNationality As String
        Dim sCitizen As String

        sCategory = ""
        sID = ""
        sTitle = ""
        sInitials = ""
        sSurname = ""
        sCitizen = ""
        sGender = ""
        sNationality = ""
        sRace = ""
        sDisabilityDetails = ""
        sSignificantOther = ""
        sAge = ""
        sProfBody = ""
        sProfBodyName = ""

        ' Value comes from the active cell, so Col and Row are set before each read; these
        ' coordinates must match the SetText calls in GetEducatorInformation, or fields are saved
        ' into the wrong columns.
        grid.Col = 12
        grid.Row = 3
        sCategory = grid.Value.ToString

        grid.Col = 2
        grid.Row = 5
        sTitle = grid.Value.ToString

        grid.Col = 5
        grid.Row = 5
        sInitials = grid.Value.ToString

        grid.Col = 7
        grid.Row = 5
        sSurname = grid.Value.ToString

        ' Validation happens before any database call, so a refused save writes nothing and the
        ' Save button stays yellow.
        If sSurname = "" Or sInitials = "" Then
            ShowMessage("You must enter the Surname and the Initials of the educator before you can save.", "User Message")
            Exit Sub
        End If

        grid.Col = 12
        grid.Row = 7
        sCitizen = grid.Value.ToString
        ' A blank or 0 citizen code is refused here, even though loading accepts both when placing
        ' the ID.
        If sCitizen = "" Or sCitizen = "0" Then
            ShowMessage("You must indicate whether the staff member is an SA Citizen or not.", "User Message")
            Exit Sub
        End If

        ' The insert takes IDNumber from gEducatorID, as the lookup and the update do.
        sID = gEducatorID

        grid.Col = 12
        grid.Row = 6
        sGender = grid.Value.ToString

        grid.Col = 11
        grid.Row = 10
        sNationality = grid.Value.ToString

        grid.Col = 3
        grid.Row = 11
        sAge = grid.Value.ToString

        grid.Col = 12
        grid.Row = 11
        sRace = grid.Value.ToString

        grid.Col = 12
        grid.Row = 12
        sDisabilityDetails = grid.Value.ToString

        grid.Col = 3
        grid.Row = 13
        sSignificantOther = grid.Value.ToString

        grid.Col = 12
        grid.Row = 14
        sProfBody = grid.Value.ToString

        grid.Col = 9
        grid.Row = 15
        sProfBodyName = grid.Value.ToString

        ' Any matching row sends the save down the update path, and the update then changes every
        ' row that matches the ID and college.
        dt = ExecuteResultQuery(" Select * FROM tbl_Personnel WHERE CollegeEMISNumber = " & gCollegeEMIS & " and IDNumber = '" & safesql(gEducatorID) & "'")
        If dt.Rows.Count <> 0 Then
            ' The update leaves CampusEMISNumber and SurveyYear as stored; only the insert sets
            ' them, from gCampusEMIS and gYear.
            Call ExecuteNonResultQuery("Update tbl_Personnel set IDnumber = '" & safesql(gEducatorID) & _
                               "',CollegeEMISNumber = " & gCollegeEMIS & ",surname = '" & safesql(sSurname) & _
                               "', Title = '" & safesql(sTitle) & _
                               "',Initials = '" & safesql(sInitials) & _
                               "',gendercd = " & Val(sGender) & _
                               ",age = " & Val(sAge) & _
                               ",raceCD = " & Val(sRace) & _
                               ",disabilityCD = " & Val(sDisabilityDetails) & _
                               ",disabilityother = '" & safesql(sSignificantOther) & _
                               "',StaffCategoryCD=" & Val(sCategory) & _
                               ",Nationality = '" & safesql(sNationality) & _
                               "', CitizenStatusCD = " & Val(sCitizen) & _
                               ",Profbody = " & Val(sProfBody) & _
                               ",ProfBodyName = '" & safesql(sProfBodyName) & "' where IDNumber = '" & safesql(gEducatorID) & "' and CollegeEMISNumber = ?", gCollegeEMIS)
        Else
            'That staff member was not found in the database - insert him/her
            Call ExecuteNonResultQuery("insert into tbl_Personnel(CollegeEmisnumber,CampusEMISNumber,StaffCategoryCD,Title,Initials,Surname,IDNumber,GenderCD,CitizenStatusCD,Nationality,Age,raceCD, disabilityCD,disabilityother,SurveyYear,profbody,profbodyname) values (" & _
                                        gCollegeEMIS & "," & _
                                        gCampusEMIS & "," & _
                                        Val(sCategory) & ",'" & _
                                        safesql(sTitle) & "','" & _
                                        safesql(sInitials) & "','" & _
                                        safesql(sSurname) & "','" & _
                                        safesql(sID) & "'," & _
                                        Val(sGender) & "," & _
                                        Val(sCitizen) & ",'" & _
                                        safesql(sNationality) & "'," & _
                                        Val(sAge) & "," & _
                                        Val(sRace) & "," & _
                                        Val(sDisabilityDetails) & ",'" & _
                                        safesql(sSignificantOther) & "'," & _
                                        gYear & "," & _
                                        Val(sProfBody) & ",'" & _
                                        safesql(sProfBodyName) & "')")

        End If
        ' Clears the unsaved flag by copying the Print button's colour; this line is reached only
        ' after the update or insert has been issued.
        cmdSave.BackColor = cmdPrint.BackColor 'revert to default value
    End Sub
    ''' <summary>
    ''' Fills the grid from tbl_Personnel for gEducatorID within gCollegeEMIS; when no row is found,
    ''' the form is prepared for a new record instead.
    ''' </summary>
    Private Sub GetEducatorInformation()
        Dim sAgeFull As String
        Dim sAgeMonth As String
        Dim sAgeYear As String
        Dim sAgeDay As String
        Dim iLength As Integer
        Dim dt As DataTable
        Dim dr As DataRow
        dt = ExecuteResultQuery("Select * from tbl_Personnel WHERE IDNumber = '" & safesql(gEducatorID) & "' and CollegeEMISNumber = ?", gCollegeEMIS)
        ' With no stored record, the two ID cells in row 9 are unlocked through the active cell,
        ' and the ID is prefilled in column 2.
        If dt.Rows.Count = 0 Then
            grid.Col = 2
            grid.Row = 9
            grid.Lock = False
            grid.SetText(2, 9, gEducatorID)
            grid.Col = 7
            grid.Row = 9
            grid.Lock = False
        Else
            ' Each matching row overwrites the same cells, so when there are duplicates the grid
            ' shows the last row read.
            For Each dr In dt.Rows
                grid.SetText(12, 3, dr("StaffCategoryCD").ToString)
                grid.SetText(2, 5, dr("Title").ToString)
                grid.SetText(5, 5, dr("Initials").ToString)
                grid.SetText(7, 5, dr("Surname").ToString)
                grid.SetText(12, 7, dr("CitizenStatusCD").ToString)

                ' Citizen codes 1, 0 and blank put the ID in column 2 of row 9, and code 2 puts it
                ' in column 7; other codes leave both cells unset. The string tests come first, so
                ' a null value, whose ToString is blank, is caught before the numeric comparison
                ' with 2.
                If dr("CitizenStatuscd").ToString = "1" Then
                    grid.SetText(2, 9, gEducatorID)
                ElseIf dr("CitizenStatuscd").ToString = "0" Then
                    grid.SetText(2, 9, gEducatorID)
                ElseIf dr("CitizenStatuscd").ToString = "" Then
                    grid.SetText(2, 9, gEducatorID)
                ElseIf dr("CitizenStatuscd") = 2 Then
                    grid.SetText(7, 9, gEducatorID)
                End If

                grid.SetText(12, 6, dr("Gendercd").ToString)
                grid.SetText(11, 10, dr("Nationality").ToString)
                sAgeFull = dr("Age").ToString

                ' Age is split by position, and values under 7 digits leave the cell blank. For
                ' example, 12345678 shows as 34/12/78 and 1234567 shows as 23/01/67. On save, the
                ' date cell's Value gives the date back as MMDDYYYY, so 05/03/75 is stored as 3051975.
                If sAgeFull.Length >= 7 Then
                    iLength = sAgeFull.Length
                    ' The year is the last two digits and the day is the two before them; for an
                    ' 8-digit value, digits five and six (the century in MMDDYYYY) are not shown.
                    sAgeYear = sAgeFull.Substring(iLength - 2)
                    sAgeMonth = ""
                    If iLength = 8 Then
                        sAgeMonth = sAgeFull.Substring(0, 2)
                    ElseIf iLength = 7 Then
                        sAgeMonth = "0" & sAgeFull.Substring(0, 1)
                    End If
                    sAgeDay = sAgeFull.Substring(iLength - 6, 2)


                    grid.SetText(3, 11, sAgeDay & "/" & sAgeMonth & "/" & sAgeYear)
                End If
                grid.SetText(12, 11, dr("racecd").ToString)
                grid.SetText(12, 12, dr("disabilitycd").ToString)
                grid.SetText(3, 13, dr("disabilityother").ToString)
                grid.SetText(12, 14, dr("profbody").ToString)

                grid.SetText(9, 15, dr("profbodyname").ToString)

            Next
        End If
    End Sub
    Private Sub frmEducatorData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window title carries the campus name and the ID being edited.
        Me.Text = "TVET Annual Survey - (Staff List):- " & gCampusName & " - ID Number: " & gEducatorID
        Call GetEducatorInformation()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' The header and margins must be set before PrintSheet, which prints the grid as it
        ' stands, including unsaved edits.
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()

    End Sub

    ''' <summary>
    ''' Uses the same unsaved-changes check as the staff list button, but opens the qualifications
    ''' form.
    ''' </summary>
    Private Sub cmdQualifications_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQualifications.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmQualifications1.Show()
        Call setStatus()
        Me.Close()
    End Sub
    ''' <summary>
    ''' A close with gStatus at 0 calls setStatus and ends the whole application; any other value
    ''' only calls resetStatus.
    ''' </summary>
    Private Sub frmEducatorData_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    ''' <summary>
    ''' Any edit in the grid marks the form as changed; the yellow colour is what the save and
    ''' navigation handlers test.
    ''' </summary>
    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
