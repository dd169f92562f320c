''' <summary>
''' Edits one educator's qualification flags and per-programme teaching hours for the current data
''' year in a spreadsheet grid, backed by two database tables. Loading fills the grid from both
''' tables, and Save deletes the educator's rows for the year, reinserts them from the grid and
''' reloads them so the grid shows what was stored. A yellow Save button is the shared
''' unsaved-changes flag: grid edits and clicks on qualification cells set it, Save clears it, and
''' the navigation buttons ask before leaving while it is set. Closing the form exits the
''' application when gStatus is 0 and otherwise calls resetStatus.
''' </summary>
Public Class frmQualifications2
    Private Sub cmdStaffList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStaffList.Click
        ' A yellow Save button means there are unsaved edits, and answering no to the question
        ' keeps the user on this form.
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmSelectEducator.Show()
        ' setStatus runs before Close, so the FormClosing handler reads gStatus after this call.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmQualifications1.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmQualifications2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Lecturer Qualifications ID Number: " + gEducatorID
        Me.Cursor = Cursors.WaitCursor
        GetLecturerQualifications()
        GetHours()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Nothing is written unless something marked the data as changed.
        If Not cmdSave.BackColor = Color.Yellow Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        SaveLecturerQualifications()
        ' Each reload follows its save so the grid reflects the stored rows, which also re-marks
        ' column 2 of the stored qualification rows in yellow.
        GetLecturerQualifications()
        SaveHours()
        GetHours()
        Me.Cursor = Cursors.Default
        ' Clears the unsaved flag by copying the Next button's colour, which is the colour the
        ' navigation checks treat as saved.
        cmdSave.BackColor = cmdNext.BackColor
    End Sub

    Private Sub SaveLecturerQualifications()
        Dim ix As Integer
        Dim strsql As String
        Dim tmpstr As String
        Dim qualificationCD As Integer
        ix = 0
        strsql = ""
        tmpstr = ""
        qualificationCD = 0
        ' first - delete all records for the educator and datayear
        ExecuteNonResultQuery("Delete from  tbl_Lecturer_qualificationtypes where IDnumber = '" & Replace(gEducatorID, "'", "''") & "' and qualificationCD >= 31 and datayear = " & gYear)
        ' The delete above only removes codes 31 and up, the same range GetLecturerQualifications
        ' maps to rows, so the loop rebuilds exactly that set from rows 3 to 23, where column 9
        ' holds "1" for a ticked row and column 1 holds its code.
        ix = 3
        Do While ix <= 23 'add the study areas againg
            gridQual.Row = ix
            gridQual.Col = 9
            tmpstr = gridQual.Value.ToString
            If tmpstr = "1" Then
                gridQual.Col = 1
                tmpstr = gridQual.Value.ToString
                ' TryParse sets qualificationCD to 0 when column 1 is empty or not a number, so no
                ' value carries over from the previous row and no insert is made.
                Integer.TryParse(tmpstr, qualificationCD)
                If Not qualificationCD = 0 Then
                    strsql = "insert into tbl_Lecturer_qualificationtypes(NatEMIS,datayear,IDNumber,qualificationCD)VALUES(" & gCollegeEMIS & "," & gYear & ",'" & Replace(gEducatorID, "'", "''") & "'," & qualificationCD & ")"
                    ExecuteNonResultQuery(strsql)
                End If
            ElseIf tmpstr = "0" Then
                ' An unticked row loses the yellow marker in column 2 that
                ' GetLecturerQualifications set.
                gridQual.Col = 2
                gridQual.BackColor = Color.White
            End If
            ix = ix + 1
        Loop
    End Sub

    Private Sub GetLecturerQualifications()
        Dim appRow As Integer
        Dim dt As DataTable = ExecuteResultQuery("select * from tbl_Lecturer_qualificationtypes where IDnumber = '" & Replace(gEducatorID, "'", "''") & "' and datayear = " & gYear)
        For Each dr As DataRow In dt.Rows
            ' Codes map to rows by offset: code 33 gives row 5 and code 36 gives row 9, so row 8
            ' never receives a code and any code outside 31 to 50 is skipped.
            Select Case CInt(dr("qualificationCD").ToString)
                Case 31 To 35
                    appRow = CInt(dr("qualificationCD").ToString) - 28
                Case 36 To 50
                    appRow = CInt(dr("qualificationCD").ToString) - 27
                Case Else
                    Continue For
            End Select
            ' A stored code ticks column 9 with "1", which SaveLecturerQualifications reads back,
            ' and shades column 2 as a visual marker.
            gridQual.SetText(9, appRow, "1")
            gridQual.Col = 2
            gridQual.Row = appRow
            gridQual.BackColor = Color.Yellow
        Next
    End Sub

    Private Sub SaveHours()
        ' get number of table types
        Dim programmeTypeCD As Integer
        programmeTypeCD = 0
        Dim ix, hrs, yrs, yrstr As Integer
        hrs = 0
        yrs = 0
        yrstr = 0
        Dim tmpstr As String
        tmpstr = ""
        ' save the on Lecturer hours
        ' first - delete all records for the educator and datayear
        ExecuteNonResultQuery("Delete from  tbl_Lectur_Hours where IDnumber = '" & Replace(gEducatorID, "'", "''") & "' and datayear = " & gYear)
        ' Rows 27 to 31 are fixed programme rows, with teaching hours in column 4, teaching years
        ' in column 6 and training years in column 8; TryParse leaves 0 for a blank or non-numeric
        ' cell.
        ix = 27 ' set the start row
        Do While ix <= 31 'do not change - all on the screen
            gridQual.Row = ix
            gridQual.Col = 4
            Integer.TryParse(gridQual.Value.ToString, hrs)
            gridQual.Col = 6
            Integer.TryParse(gridQual.Value.ToString, yrs)
            gridQual.Col = 8
            Integer.TryParse(gridQual.Value.ToString, yrstr)
            ' This row-to-code map is the inverse of the one in GetHours, so a row saved here
            ' loads back into the same row.
            Select Case ix
                Case 27
                    programmeTypeCD = 3
                Case 28
                    programmeTypeCD = 6
                Case 29
                    programmeTypeCD = 2
                Case 30
                    programmeTypeCD = 4
                Case 31
                    programmeTypeCD = 8
            End Select
            ' A row whose three values are all 0, blank cells included, gets no record, so
            ' clearing a row removes it from the table.
            If hrs = 0 And yrs = 0 And yrstr = 0 Then
            Else
                ExecuteNonResultQuery("insert into tbl_Lectur_Hours(NatEMIS,datayear,IDNumber,ProgrammeTypeCD,TeachingHours,TeachingYears,TrainingYears)VALUES(" & gCollegeEMIS & "," & gYear & ",'" & Replace(gEducatorID, "'", "''") & "','" & programmeTypeCD & "','" & hrs & "','" & yrs & "','" & yrstr & "'" & ")")
            End If
            ix = ix + 1
        Loop
    End Sub

    Private Sub GetHours()
        ' Columns 4 to 8 of the hours rows are cleared first so values from rows no longer in the
        ' table do not remain on screen.
        gridQual.ClearRange(4, 27, 8, 31, True)
        Dim appRow As Integer = 0
        Dim dt As DataTable = ExecuteResultQuery("select * from tbl_Lectur_Hours where IDnumber = '" & Replace(gEducatorID, "'", "''") & "' and datayear = " & gYear)
        For Each dr As DataRow In dt.Rows
            Select Case CInt(dr("ProgrammeTypeCD").ToString)
                Case 2
                    appRow = 29
                Case 3
                    appRow = 27
                Case 4
                    appRow = 30
                Case 6
                    appRow = 28
                Case 8
                    appRow = 31
            End Select
            ' Zero values are left as blank cells, which SaveHours reads back as 0, so a load and
            ' save round trip keeps the same data.
            If dr("TeachingHours").ToString = "0" Then
            Else
                gridQual.SetText(4, appRow, dr("TeachingHours").ToString)
            End If
            If dr("TeachingYears").ToString = "0" Then
            Else
                gridQual.SetText(6, appRow, dr("TeachingYears").ToString)
            End If
            If dr("TrainingYears").ToString = "0" Then
            Else
                gridQual.SetText(8, appRow, dr("TrainingYears").ToString)
            End If
        Next
    End Sub

    Private Sub frmQualifications2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With gStatus at 0, closing this form ends the whole application.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' The printed header names the college and its EMIS number.
        gridQual.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        gridQual.PrintMarginTop = 530
        gridQual.PrintMarginLeft = 490
        gridQual.PrintSheet()
    End Sub

    Private Sub gridQual_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridQual.EditChange
        ' Any typed edit in the grid marks the data as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub gridQual_ClickEvent(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_ClickEvent) Handles gridQual.ClickEvent
        Dim ix As Integer
        ix = gridQual.ActiveCol
        ' Clicks on column 9 of the qualification rows count as changes, skipping row 8, which no
        ' qualification code maps to.
        Select Case ix
            Case 9 'qualifications
                Select Case gridQual.ActiveRow
                    Case 3 To 7 'Doctorate
                        cmdSave.BackColor = Color.Yellow
                    Case 9 To 23 'masters
                        cmdSave.BackColor = Color.Yellow
                End Select
        End Select
    End Sub

End Class
