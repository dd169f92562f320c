''' <summary>
''' Lets a user build and edit a campus's list of qualification enrolments in a spreadsheet grid,
''' one qualification per line in sheet rows 3 to 54, with the line number in column 1, the ID in
''' column 2, the title, field and level in columns 3 to 5 and an editable total in column 6. On
''' load the combo box is filled from the qualification list and the grid from stored enrolment
''' rows. Picking a qualification and pressing OK appends it at the next free line, tracked by the
''' rowNumber field, which LoadData resets and cmdOK_Click advances. A yellow Save button marks
''' unsaved changes: edits, additions and removals set it, a completed save clears it, and the
''' navigation buttons ask before leaving while it is yellow.
''' </summary>
Public Class frmOccQ
    ''' <summary>
    ''' Next empty sheet row for an added qualification; data lines start at row 3, and LoadData
    ''' leaves it just past the loaded rows so OK appends after them.
    ''' </summary>
    Private rowNumber As Integer = 3
    ''' <summary>
    ''' Number of enrolment rows read by the last LoadData.
    ''' </summary>
    Private rowCount As Integer = 0
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' The comparisons are evaluated left to right, so this is simply whether Save is yellow;
        ' leaving with unsaved changes only goes ahead if the user confirms.
        If cmdSave.BackColor = Color.Yellow = True Then
            If ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmStudentReg.Show()
        ' setStatus runs before Close because the FormClosing handler decides from gStatus whether
        ' to end the whole application or only close this form.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow = True Then
            If ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmOccQ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Enrolment TVET College: " & gCampusName

        Me.Cursor = Cursors.WaitCursor

        ' The combo box is filled and lines numbered before the stored data is placed;
        ' auto-complete is configured afterwards, once the list items exist.
        LoadQualifications()
        Enumerate()
        LoadData()
        Me.Cursor = Cursors.Default

        cboSelect.AutoCompleteMode = AutoCompleteMode.Append
        cboSelect.DropDownStyle = ComboBoxStyle.DropDown
        cboSelect.AutoCompleteSource = AutoCompleteSource.ListItems
    End Sub

    Private Sub LoadData()
        Dim row As DataRow
        Dim rows As DataRowCollection
        Dim rowH As Double
        Dim rowData As DataTable
        rowNumber = 3

        ' Columns 2 to 6 of every data line are cleared so rows from an earlier load or a removed
        ' line don't survive the refill; the column 1 numbering stays.
        grid.ClearRange(2, 3, 6, 54, True)
        ' Enrolments are joined to the qualification list on QualificationID = NQFID, limited to
        ' the current campus and college, and ordered by ID.
        rowData = ExecuteResultQuery("SELECT tbl_QualificationEnrolment.CollegeEMISnumber, tbl_QualificationEnrolment.CampusEMISnumber, tbl_QualificationEnrolment.SurveyYear, tbl_QualificationEnrolment.total," & _
                                    "lst_Qualifications.NQFField, lst_Qualifications.NQFID, lst_Qualifications.QualificationTitle, lst_Qualifications.NQFLevel " & _
                                    "FROM tbl_QualificationEnrolment INNER JOIN lst_Qualifications ON tbl_QualificationEnrolment.QualificationID = lst_Qualifications.NQFID " & _
                                    "where CampusEMISNumber = " & gCampusEMIS & " and CollegeEMISNumber = " & gCollegeEMIS & _
                                    " order by lst_Qualifications.NQFID,lst_Qualifications.NQFField")
        rowCount = rowData.Rows.Count
        rows = rowData.Rows

        For Each row In rows

            grid.SetText(2, rowNumber, row("NQFID"))
            rowH = grid.RowHeight(0)
            ' Titles of 76 to 150 characters get twice the sheet's plain row height (row 0's,
            ' which nothing resizes), longer ones three times and shorter ones the plain height, so
            ' a reload keeps the height and a line moved up by a removal takes its own.
            If row("QualificationTitle").ToString.Length > 150 Then
                grid.RowHeight(rowNumber) = 3 * rowH
            ElseIf row("QualificationTitle").ToString.Length > 75 And row("QualificationTitle").ToString.Length <= 150 Then
                grid.RowHeight(rowNumber) = 2 * rowH
            Else
                grid.RowHeight(rowNumber) = rowH
            End If
            grid.SetText(3, rowNumber, row("QualificationTitle"))
            grid.SetText(4, rowNumber, row("NQFField"))
            grid.SetText(5, rowNumber, row("NQFLevel"))
            grid.SetText(6, rowNumber, row("Total"))
            ' Only the total cell of a filled line is unlocked, so the user can type the enrolment
            ' total there.
            grid.Col = 6
            grid.Row = rowNumber
            grid.Lock = False
            rowNumber = rowNumber + 1
        Next
    End Sub

    Public Sub LoadQualifications()
        ' Items are built as the ID, a space, then the title; cmdOK_Click reads the ID back from
        ' the text before the first space.
        Dim quals As DataTable = ExecuteResultQuery("Select ID, NQFField, NQFID, QualificationTitle, NQFLevel from lst_Qualifications order by NQFID, QualificationTitle")
        Dim row As DataRow
        Dim rows As DataRowCollection = quals.Rows
        For Each row In rows
            ' Qualifications without an ID are left out of the list, since an added line is keyed
            ' by that ID.
            If Not IsDBNull(row("NQFID")) Then
                cboSelect.Items.Add(row("NQFID").ToString & " " & row("QualificationTitle").ToString)
            End If

        Next
    End Sub

    Private Sub Enumerate()
        Dim r As Integer
        ' Labels run from "3.1.1" on row 3 to "3.1.52" on row 54, so user line n is sheet row n +
        ' 2, which cmdRemove_Click relies on.
        For r = 3 To 54
            grid.Row = r
            grid.Col = 1
            grid.SetText(1, r, "3.1." & r - 2)
        Next
    End Sub

    Private Sub txtRow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRow.TextChanged
        Dim rowNumber As Integer = 0
        ' The value only needs to pass an integer conversion, and text that fails it is cleared;
        ' the result is discarded and this local hides the field of the same name.
        txtRow.Text = txtRow.Text.Replace(".", "")
        ' Dots are stripped first, so "3.5" becomes "35"; a blank entry or one starting with 0,
        ' such as "0" or "05", is cleared, keeping line numbers from 1.
        If Trim(txtRow.Text) = "" Or txtRow.Text.IndexOf("0") = 0 Then
            txtRow.Text = ""
        Else
            Try
                ' Assigning text to an Integer throws on non-numeric text such as "4a", which the
                ' Catch reports and clears.
                rowNumber = Trim(txtRow.Text)
            Catch ex As Exception
                ShowMessage("Only numbers can be entered.", "User Message")
                txtRow.Clear()
            End Try
        End If

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        frmAddQualification.ShowDialog()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        If cboSelect.Text = "" Then
            ShowMessage("Please select a qualification to continue.", "User Message")
            Exit Sub
        End If

        ' Text that matches no list item, for example a partly typed title, leaves SelectedIndex
        ' at -1 and is refused.
        If cboSelect.SelectedIndex = -1 Then
            ShowMessage("The qualification you have entered is not a valid qualification", "User Message")
            Exit Sub
        End If

        Dim row As DataRow
        Dim rowH As Double
        ' The substring keeps the trailing space, which CInt accepts: "58203 Some title" gives
        ' "58203 " and then 58203.
        Dim data As DataTable = ExecuteResultQuery("Select NQFID, QualificationTitle, NQFField, NQFLevel from lst_Qualifications where NQFID = " & CInt(cboSelect.Text.Substring(0, cboSelect.Text.IndexOf(" ") + 1)))
        Dim rows As DataRowCollection

        rows = data.Rows
        For Each row In rows
            If row("NQFID").ToString = "" Or IsDBNull(row("NQFID")) Then
                ShowMessage("This Qualification does not have an official ID." & Chr(13) & Chr(10) & _
                                   "Please correct before you can use this Qualification.", "User Message")
                Exit For
            End If

            ' A repeated ID stops here, before any cell is written or Save turns yellow.
            If CheckForDuplicates(row("NQFID").ToString) Then
                ShowMessage("You have already entered this qualification.", "User Message")
                cmdOK.BackColor = cmdNext.BackColor
                Exit Sub
            End If

            ' Same layout and row-height rule as LoadData, but the total is left blank for the
            ' user to type.
            grid.SetText(2, rowNumber, row("NQFID").ToString)
            rowH = grid.RowHeight(0)
            If row("QualificationTitle").ToString.Length > 150 Then
                grid.RowHeight(rowNumber) = 3 * rowH
            ElseIf row("QualificationTitle").ToString.Length > 75 And row("QualificationTitle").ToString.Length <= 150 Then
                grid.RowHeight(rowNumber) = 2 * rowH
            Else
                grid.RowHeight(rowNumber) = rowH
            End If
            grid.SetText(3, rowNumber, row("QualificationTitle").ToString)
            grid.SetText(4, rowNumber, row("NQFField").ToString)
            grid.SetText(5, rowNumber, row("NQFLevel").ToString)
            grid.Col = 6
            grid.Row = rowNumber
            grid.Lock = False
            rowNumber = rowNumber + 1
        Next

        ' Clears the selection, resets OK to the Next button's colour, and marks the grid as
        ' unsaved.
        cboSelect.Text = ""
        cmdOK.BackColor = cmdNext.BackColor
        cmdSave.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Scans the ID column from row 3 and stops at the first empty cell, so it counts on filled
    ''' lines being contiguous, as LoadData's refill leaves them.
    ''' </summary>
    Private Function CheckForDuplicates(ByVal id As String) As Boolean
        CheckForDuplicates = False
        Dim c As Integer
        For c = 3 To 54
            grid.Col = 2
            grid.Row = c
            If grid.Value.ToString = "" Then
                Exit For
            Else
                If id = grid.Value.ToString Then
                    CheckForDuplicates = True
                    Exit For
                End If
            End If
        Next
    End Function

    Private Sub cboSelect_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboSelect.KeyPress

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowMessage(cboSelect.SelectedIndex, "User Message")
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saving only runs while Save is yellow, that is, after a change.
        If cmdSave.BackColor <> Color.Yellow Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        SaveQualificationEnrolled()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SaveQualificationEnrolled()
        Dim id As String
        Dim total As String
        Dim c As Integer
        Dim inserts As New List(Of String)

        ' Once every line has its total, the campus's rows are all deleted and then rewritten from
        ' the grid, so the grid becomes the full record.

        For c = 3 To 54
            id = ""
            total = ""
            grid.Row = c
            grid.Col = 2
            id = grid.Value.ToString
            If id <> "" Then
                grid.Col = 6
                total = grid.Value.ToString
                ' TryParse is used only as a check and its parsed value is discarded; a blank
                ' total or "12a" fails it.
                If Integer.TryParse(total, Nothing) Then
                    inserts.Add("INSERT INTO tbl_QualificationEnrolment(CollegeEMISNumber,CampusEmisNumber,QualificationID,Total,Surveyyear)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & CInt(id) & "," & CInt(total) & "," & gYear & ")")
                Else
                    ' A line with an ID but no total ends the save here, before anything is
                    ' deleted and without reloading the grid.
                    ShowMessage("Please enter Enrolment Total(s) before saving.", "User Message")
                    Exit Sub
                End If

            End If
        Next
        ' Deletion happens only after every line has passed the total check; the inserts then run
        ' in grid order.
        ExecuteNonResultQuery("DELETE * FROM tbl_QualificationEnrolment WHERE CampusEMISNumber = " & gCampusEMIS & " and CollegeEMISNumber = " & gCollegeEMIS)
        For Each insert As String In inserts
            ExecuteNonResultQuery(insert)
        Next
        ' Resetting the colour and reloading makes the grid match what was stored, closes gaps
        ' left by removals, and recomputes rowNumber.
        cmdSave.BackColor = cmdMainMenu.BackColor
        LoadData()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub


    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        If txtRow.Text = "" Then
            ShowMessage("Please enter a grid line number between 1 and 20 to remove.", "User Message")
            Exit Sub
        End If

        Dim intRow As Integer = CInt(txtRow.Text)
        grid.Row = intRow + 2
        grid.Col = 2
        If grid.Value.ToString = "" Then
            ShowMessage("There is no record on line " & txtRow.Text & ".", "User Message")
            Exit Sub
        End If


        ' Columns 2 to 6 of the line are emptied, so the save below writes the table without it
        ' and the reload moves later lines up.
        grid.SetText(2, intRow + 2, "")
        grid.SetText(3, intRow + 2, "")
        grid.SetText(4, intRow + 2, "")
        grid.SetText(5, intRow + 2, "")

        grid.SetText(6, intRow + 2, "")

        txtRow.Clear()
        ' Save is set to yellow so the unsaved marker stays if the save stops on a missing total;
        ' a completed save resets it.
        cmdSave.BackColor = Color.Yellow
        SaveQualificationEnrolled()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow = True Then
            If ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmLearnerInformation.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmOccQ_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A gStatus of 0 ends the whole application after setStatus; otherwise resetStatus runs
        ' and only this form closes.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any cell edit, such as typing a total, marks the grid as unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cboSelect_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelect.TextChanged
        ' OK turns yellow once there is text to add; cmdOK_Click resets it.
        If cboSelect.Text <> "" Then
            cmdOK.BackColor = Color.Yellow
        End If
    End Sub
End Class
