''' <summary>
''' Shows, for one campus and survey year, a spreadsheet grid of learner counts by age (rows 4 to
''' 30) and by programme type and gender (columns 2 to 13), and writes them to
''' tbl_StudentAgeEnrolment. On load, EnumerateYears fills column 1 from the ages in column 16 and
''' calls SetRowDifference, which sets rowDiff. GetAge then uses rowDiff to place each stored record
''' in its row, so it must run after EnumerateYears. Any grid edit turns the Save button yellow, and
''' Save and the navigation buttons test that colour as the unsaved-data flag. Save deletes and
''' reinserts the year's records, then reloads the grid.
''' </summary>
Public Class frmLearnerInformation3
    ''' <summary>
    ''' Offset between an age and its grid row; GetAge puts age a in row a - rowDiff + 1. It stays 0
    ''' until SetRowDifference runs.
    ''' </summary>
    Dim rowDiff As Integer = 0

#Region "Set Row Difference"
    Private Sub SetRowDifference()
        'This routine takes the age in the first data row to calculate the correct spreadsheet row for each age
        Dim age As Integer = 0
        Dim s As String = ""

        grid.Row = 4
        grid.Col = 1
        s = grid.Value.ToString

        ' Row 4 of column 1 carries the ">" prefix written by EnumerateYears, so a longer value
        ' has its four year digits taken from index 1.
        If s.Length > 4 Then
            ' Example: gYear 2020 and ">2005" give an age of 15.
            age = gYear - CInt(s.Substring(1, 4))
        Else
            age = gYear - CInt(s)
        End If

        ' With age 15, rowDiff is 12, so GetAge maps age 15 to row 15 - 12 + 1 = 4, the first data
        ' row, and each older age one row further down.
        rowDiff = age - 3
    End Sub
#End Region
    Private Sub frmLearnerInformation3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor

        ' EnumerateYears must run before GetAge because it sets rowDiff, which GetAge uses to
        ' choose rows.
        EnumerateYears()
        GetAge()

        Me.Cursor = Cursors.Default
    End Sub
#Region "Lable Years"

    Private Sub EnumerateYears()
        Dim s As String
        Dim t As String

        Dim i As Integer = 0
        s = ""
        t = ""
        i = 4
            ' Column 16 holds each row's age; column 1 gets gYear minus that age, which is a birth
            ' year.
            For i = 4 To 30
                grid.Col = 16
                grid.Row = i
                s = grid.Value.ToString
                If s.Length > 2 Then
                    ' A longer label keeps only the two characters starting at index 3 as the age,
                    ' so it must be at least five characters or Substring throws.
                    s = s.Substring(3, 2)
                    t = gYear - CInt(s)
                Else
                    t = gYear - CInt(s)
                End If

                ' Only the first row gets a ">" prefix, which SetRowDifference skips when it reads
                ' the year back.
                If i = 4 Then
                    grid.SetText(1, i, ">" & t)
                Else
                    grid.SetText(1, i, t)
                End If
            Next

            Call SetRowDifference()
    End Sub
#End Region


    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' A yellow Save button means the grid has been edited since the last save or load;
        ' answering no keeps the user on this form.
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmMainMenu.Show()

        ' setStatus runs before Close, so FormClosing sees whatever gStatus it leaves.
        Call setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmStudentEnrolment.Show()

        Call setStatus()
        Me.Close()
    End Sub

#Region "Save"
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' This parses as (BackColor = Yellow) = False, so the save runs only when there are
        ' unsaved edits.
        If cmdSave.BackColor = Color.Yellow = False Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Call SaveAge()
        ' Reloading from the table shows what was actually stored, so zero and unparseable cells
        ' come back blank.
        Call GetAge()

        Me.Cursor = Cursors.Default
        ' Clears the unsaved flag by giving the button the main menu button's colour.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub

    Private Sub SaveAge()
        Dim age As Integer
        Dim i As Integer
        Dim j As Integer
        Dim s As String
        Dim gender As Integer
        Dim program As Integer
        Dim num As Integer

        'remove any age records that are there
        Call ExecuteNonResultQuery("Delete * from tbl_StudentAgeEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)

        ' Because every record for the college, campus and year is deleted first, the inserts
        ' below replace that year's data instead of adding to it.
        For j = 2 To 13
            For i = 4 To 30

                grid.Col = 16
                grid.Row = i
                ' The age is the last two characters of the column 16 label.
                age = CInt(grid.Value.ToString.Substring(grid.Value.ToString.Length - 2, 2))

                ' Even columns are gender 1 and odd columns gender 2, and each pair of columns is
                ' one programme type, matching the column choice in GetAge.
                Select Case j
                    Case 2, 4, 6, 8, 10, 12
                        gender = 1
                    Case 3, 5, 7, 9, 11, 13
                        gender = 2
                End Select

                Select Case j
                    Case 2, 3
                        program = 3
                    Case 4, 5
                        program = 6
                    Case 6, 7
                        program = 7
                    Case 8, 9
                        program = 2
                    Case 10, 11
                        program = 4
                    Case 12, 13
                        program = 5
                End Select

                grid.Col = j
                grid.Row = i
                s = grid.Value.ToString
                num = 0
                ' Blank or non-numeric cells fail to parse and leave num at 0, so they write no
                ' record.
                Integer.TryParse(s, num)

                If num <> 0 Then
                    Call ExecuteNonResultQuery("Insert into tbl_StudentAgeEnrolment(CollegeEmisNumber,CampusEmisnumber,ProgrammeTypeCD,Age,GenderCD,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & program & "," & age & "," & gender & "," & gYear & "," & num & ")")
                End If
            Next
        Next
    End Sub
#End Region


    Private Sub GetAge()
        Dim i As Integer
        Dim j As Integer

        ' Clears columns 2 to 13 over rows 4 to 30, so cells with no stored record show blank.
        grid.ClearRange(2, 4, 13, 30, True)

        Dim dt As DataTable
        Dim r As DataRow

        i = 4
        dt = ExecuteResultQuery("Select * from tbl_StudentAgeEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)
        For Each r In dt.Rows
            ' Example: with rowDiff 12, age 17 gives row 17 - 12 + 1 = 6.
            i = r.Item("age") - rowDiff  'age of each of the students
            i = i + 1

            ' Each programme type code selects a pair of columns, the left one for gender 1 and
            ' the right one for gender 2, which reverses the mapping in SaveAge.
            Select Case r.Item("programmetypecd")

                Case 3 'NCV NS1
                    If r.Item("gendercd") = 1 Then
                        j = 2
                    End If
                    If r.Item("gendercd") = 2 Then
                        j = 3
                    End If

                Case 6 'NATED  NS1
                    If r.Item("gendercd") = 1 Then
                        j = 4
                    End If
                    If r.Item("gendercd") = 2 Then
                        j = 5
                    End If

                Case 7 'eNCV Pilots
                    If r.Item("gendercd") = 1 Then
                        j = 6
                    End If
                    If r.Item("gendercd") = 2 Then
                        j = 7
                    End If

                Case 2 'NCV NS2/3
                    If r.Item("gendercd") = 1 Then
                        j = 8
                    End If
                    If r.Item("gendercd") = 2 Then
                        j = 9
                    End If

                Case 4 'NATED N4/5 Apprentices
                    If r.Item("gendercd") = 1 Then
                        j = 10
                    End If
                    If r.Item("gendercd") = 2 Then
                        j = 11
                    End If

                Case 5 'NATED N4/5 Report 191
                    If r.Item("gendercd") = 1 Then
                        j = 12
                    End If
                    If r.Item("gendercd") = 2 Then
                        j = 13
                    End If

            End Select
            ' A zero quantity leaves its cell blank.
            If r.Item("quantity") = 0 Then
            Else
                grid.SetText(j, i, r.Item("quantity").ToString)
            End If
        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmSNELearners.Show()

        Call setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        ' The header carries the college name and EMIS number, and the top and left margins are
        ' fixed before the sheet prints.
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub frmLearnerInformation3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A gStatus of 0 ends the whole application when this form closes; otherwise resetStatus
        ' runs.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            Call resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any cell edit marks the data as unsaved, which cmdSave_Click and the navigation prompts
        ' check.
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
