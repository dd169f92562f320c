''' <summary>
''' Lists the staff of the current campus and college in a spreadsheet grid and sends the user on to
''' the editing, qualification or navigation forms. The chosen staff member is held in the shared
''' global gEducatorID. Loading the form clears it, a grid click sets it from column 2, and the
''' edit, qualification, update and delete buttons refuse to run while it is empty. Update and
''' delete change the personnel table together with the qualification-type and lecturer-hours tables
''' keyed on the same ID, then clear the selection and refill the grid. Each navigation button shows
''' the next form, calls setStatus and closes this one.
''' </summary>
Public Class frmSelectEducator

    ''' <summary>
    ''' Returns True when at least one tbl_Personnel row has exactly this idnumber; the value goes
    ''' through safesql before it is quoted into the SQL text.
    ''' </summary>
    Private Function EducatorIDExists(ByVal educatorID As String) As Boolean
        '-- Checks if an educator exists in the database
        '-- Parameter 1: the string that presents the educator

        Dim d As DataTable = ExecuteResultQuery("select idnumber from tbl_Personnel where idnumber = '" & safesql(educatorID) & "'")
        If d.Rows.Count > 0 Then
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Only a new ID is stored in gEducatorID and opened on frmEducatorData; when the ID already
    ''' exists nothing happens and this form stays open.
    ''' </summary>
    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        '-- Populate the global educator ID variable if not already assigned
        Dim entry As String = InputBox("Please enter the ID number of the Staff Member")
        ' Remove spaces from the String
        entry = entry.Replace(" ", "")

        ' Spaces are stripped first, so an entry of only spaces becomes "" and is rejected here,
        ' while "12 34" is handled as "1234".
        If entry = "" Then
            ShowMessage("You must enter an ID number to continue.", "User Message")
        Else
            If Not EducatorIDExists(entry) Then
                gEducatorID = entry
                frmEducatorData.EducatorDetails.Text = gEducatorID
                frmEducatorData.Show()
                setStatus()
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refills the grid with one row per staff member of the current campus and college, and shows
    ''' the count in txtNumber.
    ''' </summary>
    Private Sub GetEducators()

        Dim VName As String = ""
        Dim drRow As DataRow
        ' Clears columns 1 to 2 over rows 1 to 500 before MaxRows is reset to the new row count.
        gridEducator.ClearRange(1, 1, 2, 500, True)  'Clear contents only 
        Dim i As Integer = 1
        ' The campus EMIS number is joined into the SQL text, while the college EMIS number is
        ' passed as the ? parameter.
        Dim dtEducator As DataTable = ExecuteResultQuery("Select IDNumber,Initials,Surname from tbl_Personnel where CampusEmisNumber =" & gCampusEMIS & " and CollegeEMISNumber = ?", gCollegeEMIS)
        gridEducator.MaxRows = dtEducator.Rows.Count
        txtNumber.Text = dtEducator.Rows.Count
        For Each drRow In dtEducator.Rows
            ' Column 1 shows the initials and surname joined by two spaces; column 2 holds the ID
            ' that the click, update and delete handlers read back.
            VName = drRow("Initials").ToString & "  " & drRow("Surname").ToString
            gridEducator.SetText(1, i, VName)
            gridEducator.SetText(2, i, drRow("IDNumber").ToString)
            ' Col and Row must point at a cell before Lock is set, so each of the two cells in row
            ' i is locked in turn.
            gridEducator.Col = 1
            gridEducator.Row = i
            gridEducator.Lock = True
            gridEducator.Col = 2
            gridEducator.Row = i
            gridEducator.Lock = True
            i = i + 1
        Next

    End Sub

    Private Sub frmSelectEducator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "TVET ANNUAL Survey - (STAFF LIST): - Site: " & gCampusName
        Me.Cursor = Cursors.WaitCursor

        GetEducators()
        ' Cleared after loading, so no earlier selection carries over and the buttons need a fresh
        ' grid click.
        gEducatorID = ""
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub gridEducator_ClickEvent(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_ClickEvent) Handles gridEducator.ClickEvent
        ' Reads column 2 of the active row, so the selection is the ID and not the displayed name.
        Dim row As Integer = gridEducator.ActiveRow
        gridEducator.Row = row
        gridEducator.Col = 2
        gEducatorID = gridEducator.Value.ToString
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        '-- Edit selected educator details

        If gEducatorID = "" Then
            ShowMessage("You must select a staff member to continue.", "User Message")

        Else
            ' The ID reaches frmEducatorData through its EducatorDetails text, and gEducatorID
            ' also stays set.
            frmEducatorData.EducatorDetails.Text = gEducatorID
            frmEducatorData.Show()
            setStatus()
            Me.Close()
        End If

    End Sub

    Private Sub cmdQualifications_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQualifications.Click
        '-- Activate the frmQualifications1 form to update the selected educator's qualifications

        If gEducatorID = "" Then
            ShowMessage("You must select a staff member to continue.", "User Message")

        Else
            ' No ID is handed to frmQualifications1 here; gEducatorID stays set while it opens.
            frmQualifications1.Show()
            setStatus()
            Me.Close()
        End If

    End Sub

    Private Sub cmdQual2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQual2.Click
        '-- Activate the frmQualifications2 form to update the selected educator's qualifications

        If gEducatorID = "" Then
            ShowMessage("You must select a staff member to continue.", "User Message")

        Else
            frmQualifications2.Show()
            setStatus()
            Me.Close()
        End If

    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click

        frmMainMenu.Show()
        setStatus()
        Me.Close()

    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click

        frmAnnexure4.Show()
        setStatus()
        Me.Close()

    End Sub

    Private Sub cmdUpdateID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateID.Click
        If gEducatorID = "" Then
            ShowMessage("You must select a staff member to continue.", "User Message")
        Else
            '-- Update the selected educator's ID number
            gridEducator.Row = gridEducator.ActiveRow()
            gridEducator.Col = 1
            ' Column 1 of the active row supplies the name shown in the prompt.
            Dim VName As String = gridEducator.Value.ToString
            Dim str As String = InputBox("Enter the correct ID number for " & VName, "Staff member: " & gEducatorID)
            Dim d As DataTable = ExecuteResultQuery("select * from tbl_Personnel where Idnumber = '" & safesql(str) & "'")
            ' A nonzero count means the new ID already belongs to a row, so nothing is changed; an
            ' empty entry is only checked after this lookup.
            If d.Rows.Count <> 0 Then
                ShowMessage("There is already an existing educator whose ID Number is " & str & ".", "User Message")
            Else
                If str <> "" Then
                    ' All three tables are updated, so the qualification and teaching hours rows
                    ' stay linked to the renamed staff member.
                    ExecuteNonResultQuery("update tbl_Personnel set Idnumber = '" & safesql(str) & "' where Idnumber = '" & safesql(gEducatorID) & "'")
                    ExecuteNonResultQuery("update tbl_lecturer_Qualificationtypes set Idnumber = '" & safesql(str) & "' where Idnumber = '" & safesql(gEducatorID) & "'")
                    ExecuteNonResultQuery("update tbl_Lectur_Hours set Idnumber = ? where Idnumber = ?", str, gEducatorID)
                Else
                    ShowMessage("You have not entered a new ID number for the staff member", "User Message")
                    Exit Sub
                End If
                '-- Rematerialize the list
                gEducatorID = ""
                ' The selection is cleared before the refill, because the old ID no longer exists
                ' in the tables.
                GetEducators()
            End If
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If gEducatorID = "" Then
            ShowMessage("Please select a staff member to delete.", "User Message")
        Else
            gridEducator.Row = gridEducator.ActiveRow()
            gridEducator.Col = 1
            Dim VName As String = gridEducator.Value.ToString
            ' Two confirmations come in a row; declining either one leaves all three tables
            ' untouched.
            If ShowQuestion("This action will delete all the data for " & VName & " and CANNOT be reversed. Are you sure you want to continue?", "User Question?") Then
                If ShowQuestion("Are you sure you want to delete?", "User Question?") Then
                    ExecuteNonResultQuery("DELETE * FROM tbl_Personnel WHERE IDNumber = '" & safesql(gEducatorID) & "'")
                    ' Removes the qualification and teaching hours rows stored under the same ID
                    ' as the personnel row.
                    ExecuteNonResultQuery("DELETE * FROM tbl_lecturer_Qualificationtypes  WHERE IDNumber = '" & safesql(gEducatorID) & "'")
                    ExecuteNonResultQuery("DELETE * FROM tbl_Lectur_Hours WHERE IDNumber = ?", gEducatorID)
                    ' Cleared so that later button clicks cannot act on the ID that was just
                    ' deleted.
                    gEducatorID = ""
                    GetEducators()
                End If
            End If
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        Me.Cursor = Cursors.WaitCursor
        ' The printed header carries the college name and its EMIS number before the fixed margins
        ' are applied and the sheet is printed.
        gridEducator.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        gridEducator.PrintMarginTop = 530
        gridEducator.PrintMarginLeft = 490

        gridEducator.PrintSheet()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' When gStatus is 0, closing is taken as leaving the program: setStatus runs and
    ''' Application.Exit ends it. Any other status calls resetStatus instead, which is the path the
    ''' navigation buttons reach after calling setStatus before Me.Close.
    ''' </summary>
    Private Sub frmSelectEducator_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '-- Action to execute when the form is closing

        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If

    End Sub

End Class
