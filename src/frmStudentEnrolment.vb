''' <summary>
''' Maintains one campus's enrolment figures for the current survey year in two spreadsheet
''' controls, and prints them as one combined sheet. On load, NumberRows labels the short-course
''' rows, then GetNSC and GetShortCourses fill the grids from the database. The "grid" control holds
''' counts by grade, population group and gender, and grid2 holds one short course per row. Any edit
''' turns cmdSave yellow, and that colour is the only unsaved-changes flag the navigation buttons
''' check. Saving deletes the stored rows for this college, campus and year, reinserts them from the
''' grids and reloads both grids, while printing copies both grids into the "result" control via
''' BuildSheet.
''' </summary>
Public Class frmStudentEnrolment
    ''' <summary>
    ''' If the save button is still yellow, ShowQuestion lets the user back out; a False answer
    ''' leaves this form open and unchanged.
    ''' </summary>
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        frmLearnerInformation2.Show()
        setStatus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the item label into column 1 of each of the 400 course rows, offset so that row 3
    ''' gets "3.14.1" and row 402 gets "3.14.400".
    ''' </summary>
    Private Sub NumberRows()
        For RowInfo As Integer = 3 To 402
            grid2.SetText(1, RowInfo, "3.14." & (RowInfo - 2))
        Next
    End Sub


    Private Sub frmStudentEnrolment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName

        ' The wait cursor covers both database loads, since each one runs a query and repopulates
        ' a grid.
        Me.Cursor = Cursors.WaitCursor

        NumberRows()
        GetNSC()
        GetShortCourses()

        Me.Cursor = Cursors.Default

    End Sub



    ''' <summary>
    ''' Replaces the stored grade/group/gender counts by deleting every row for this college, campus
    ''' and year and inserting one row per nonzero cell of grid columns 3 to 12 and rows 4 to 6.
    ''' </summary>
    Private Sub SaveNSC()
        Dim row As Integer
        Dim col As Integer
        Dim ingrade As Integer
        Dim ingender As Integer
        Dim tmpStr As String
        Dim inpopulationgroup As Integer

        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupNSC where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)

        row = 0
        col = 0
        ingender = 0
        inpopulationgroup = 0
        ingrade = 0
        tmpStr = ""

        For col = 3 To 12
            For row = 4 To 6
                ' Grid rows 4 to 6 hold grades 10 to 12, so the grade is row plus 6; GetNSC undoes
                ' this with Grade minus 6.
                ingrade = row + 6

                ' Columns come in male/female pairs: odd columns are gender 1 and even columns
                ' gender 2, and each pair is one population group. For example, column 8 in row 5
                ' is stored as grade 11, group 3, gender 2.
                Select Case col
                    Case 3, 5, 7, 9, 11
                        ingender = 1
                    Case 4, 6, 8, 10, 12
                        ingender = 2
                End Select

                Select Case col
                    Case 3, 4 : inpopulationgroup = 1
                    Case 5, 6 : inpopulationgroup = 2
                    Case 7, 8 : inpopulationgroup = 3
                    Case 9, 10 : inpopulationgroup = 4
                    Case 11, 12 : inpopulationgroup = 5
                End Select

                With grid
                    .Col = col
                    .Row = row
                    tmpStr = .Value.ToString()
                End With

                Dim value As Integer = 0

                ' Blank or non-numeric text in a cell counts as 0.
                Try
                    value = CInt(tmpStr)
                Catch ex As Exception
                    value = 0
                End Try

                ' An Integer used as a condition is True when nonzero, so cells holding 0 or bad
                ' input add no row and reload as blank.
                If (value) Then
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupNSC" & _
                               "(CollegeEmisNumber,CampusEmisnumber,Grade,PopulationGroupCD,GenderCD,SurveyYear,Quantity)" & _
                               "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & ingrade & "," & inpopulationgroup & "," & _
                               ingender & "," & gYear & "," & value & ")")
                End If

            Next
        Next
        ' Reloading shows the data as it is now stored; cells that were not saved come back empty.
        GetNSC()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        SaveNSC()
        SaveShortCourses()
        Me.Cursor = Cursors.Default
        ' Taking the main-menu button's colour clears the yellow flag that the navigation handlers
        ' test.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub

    ''' <summary>
    ''' Clears the count block and refills it from the database, mapping each record back to the
    ''' cell SaveNSC read it from.
    ''' </summary>
    Private Sub GetNSC()
        Dim col As Integer
        grid.ClearRange(3, 4, 12, 6, True)
        Dim D As DataTable = ExecuteResultQuery("Select * from tbl_StudentPopulationGroupNSC where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)
        For Each DR As DataRow In D.Rows
            With grid
                ' Grade 10 goes to row 4, 11 to row 5 and 12 to row 6.
                Dim row As Integer = DR("Grade") - 6
                ' Each population group code picks a column pair, and the gender code picks the
                ' left (1) or right (2) column of it. A record with another gender code keeps the
                ' column from the record before it.
                Select Case DR("populationgroupcd")
                    Case 1 'African
                        If DR("gendercd") = 1 Then col = 3 'Male
                        If DR("gendercd") = 2 Then col = 4 'Female
                    Case 2 'White
                        If DR("gendercd") = 1 Then col = 5 'Male
                        If DR("gendercd") = 2 Then col = 6 'Female
                    Case 3 'Coloured
                        If DR("gendercd") = 1 Then col = 7 'Male
                        If DR("gendercd") = 2 Then col = 8 'Female
                    Case 4 'Indian
                        If DR("gendercd") = 1 Then col = 9 'Male
                        If DR("gendercd") = 2 Then col = 10 'Female
                    Case 5 'Other
                        If DR("gendercd") = 1 Then col = 11 'Male
                        If DR("gendercd") = 2 Then col = 12 'Female
                End Select
                ' A stored quantity of 0 is not written, so the cell stays blank after ClearRange.
                If DR("quantity") = 0 Then
                Else
                    .SetText(col, row, DR("quantity").ToString())
                End If

            End With
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the stored short courses from grid2 rows 3 to 402, and stops at the first row with
    ''' an empty program name, so any rows after a gap are not saved.
    ''' </summary>
    Private Sub SaveShortCourses()
        Dim row As Integer

        Dim tmpNQFLevel As Object
        Dim tmpFieldText As Object
        Dim tmpNQFField As Object
        Dim tmpPROGRAMNAME
        Dim COURSE As Object
        Dim CREDIT As Object
        Dim CREDITBEARING As Object
        Dim enrolmenttotal
        Dim tmpLevelText

        ExecuteNonResultQuery("Delete * from tbl_ShortCourses where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)


        For row = 3 To 402

            With grid2
                .Row = row
                .Col = 2
                tmpPROGRAMNAME = .Value.ToString

                If tmpPROGRAMNAME = "" Then
                    Exit For
                End If

                .Col = 3
                COURSE = .Value.ToString

                .Col = 4
                tmpLevelText = .Value.ToString
                ' Only the exact text "1" to "8" gives a level; anything else gives 0, and that
                ' row is then skipped by the test below.
                tmpNQFLevel = getNQFLEVEL(tmpLevelText)

                .Col = 5
                tmpFieldText = .Value.ToString
                tmpNQFField = getNQFFIELD(tmpFieldText)

                .Col = 6
                CREDIT = .Value.ToString

                .Col = 7
                CREDITBEARING = .Value.ToString

                .Col = 8
                enrolmenttotal = .Value.ToString

                ' A row is inserted only with a level from 1 to 8 and a non-empty enrolment total;
                ' the field code may be 0.
                If ((tmpNQFLevel >= 1) And (enrolmenttotal <> "")) Then
                    ExecuteNonResultQuery("Insert into tbl_ShortCourses" & _
                                          "(CollegeEmisNumber, CampusEMISNumber, ProgramName, CourseName, NQFLevel, NQFField, Credit, CreditBearing, EnrolmentTotal, surveyyear)" & _
                                          "VALUES(" & gCollegeEMIS & ", " & gCampusEMIS & ", '" & safesql(tmpPROGRAMNAME) & "', '" & safesql(COURSE) & _
                                          "', " & tmpNQFLevel & ", " & tmpNQFField & ", " & SqlCellValue(CREDIT) & ", " & SqlCellValue(CREDITBEARING) & ", " & SqlCellValue(enrolmenttotal) & ", " & gYear & ")")

                End If
            End With

        Next row
        GetShortCourses()
    End Sub
    ''' <summary>
    ''' Formats a grid cell for a SQL VALUES list. Numbers parsed with the invariant culture go in
    ''' unquoted, so "12.50" becomes 12.50. Text that Boolean.TryParse accepts, such as "true" in
    ''' any case, becomes True or False. Anything else is passed through safesql and wrapped in
    ''' single quotes, so "yes" becomes a quoted literal.
    ''' </summary>
    Private Function SqlCellValue(ByVal cellValue As Object) As String
        Dim text As String = CStr(cellValue)
        Dim number As Decimal
        If Decimal.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
            Return number.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Dim flag As Boolean
        If Boolean.TryParse(text, flag) Then
            Return If(flag, "True", "False")
        End If
        Return "'" & safesql(text) & "'"
    End Function

    ''' <summary>
    ''' Turns a typed level string into its code by exact match; surrounding spaces or display text
    ''' such as "Level 01" give 0.
    ''' </summary>
    Private Function getNQFLEVEL(ByVal nlev As String) As Long
        Select Case nlev
            Case "1"
                Return 1
            Case "2"
                Return 2
            Case "3"
                Return 3
            Case "4"
                Return 4
            Case "5"
                Return 5
            Case "6"
                Return 6
            Case "7"
                Return 7
            Case "8"
                Return 8
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Turns a stored level code into grid display text: 1 to 6 become "Level 0n", 7 and 8 get
    ''' named labels, and any other value gives a single space.
    ''' </summary>
    Private Function setNQFLEVEL(ByVal nlev As Long) As String
        Select Case nlev
            Case 1
                Return "Level 01"
            Case 2
                Return "Level 02"
            Case 3
                Return "Level 03"
            Case 4
                Return "Level 04"
            Case 5
                Return "Level 05"
            Case 6
                Return "Level 06"

            Case 7
                Return "Pending"
            Case 8
                Return "Unknown/Other"
            Case Else
                Return " "
        End Select
    End Function

    ''' <summary>
    ''' Turns a typed field string into its code; only the exact text "1" to "7" matches, and
    ''' anything else gives 0.
    ''' </summary>
    Private Function getNQFFIELD(ByVal nfield As String) As Long
        Select Case nfield
            Case "1"
                Return 1
            Case "2"
                Return 2
            Case "3"
                Return 3
            Case "4"
                Return 4
            Case "5"
                Return 5
            Case "6"
                Return 6
            Case "7"
                Return 7
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Turns a stored field code into its display name; codes outside 1 to 7 give a single space.
    ''' </summary>
    Private Function setNQFFIELD(ByVal nfield As Long) As String
        Select Case nfield
            Case 1
                Return "Agriculture"
            Case 2
                Return "Art and Music"
            Case 3
                Return "Business Studies"
            Case 4
                Return "Educare and Social Services"
            Case 5
                Return "Engineering"
            Case 6
                Return "Utility Studies"

            Case 7
                Return "Unknown/Other"
            Case Else
                Return " "
        End Select
    End Function
    ''' <summary>
    ''' Clears columns 2 to 8 of the course rows and writes one record per row from row 3 down, in
    ''' the order the query returns them. The level and field codes are shown as their display text.
    ''' </summary>
    Private Sub GetShortCourses()
        Dim row As Integer
        grid2.ClearRange(2, 3, 8, 402, True)
        Dim D As DataTable = ExecuteResultQuery("Select * from tbl_ShortCourses WHERE CollegeEmisNumber = " & gCollegeEMIS & " and CampusEMISNumber = " & gCampusEMIS & " and surveyyear = " & gYear)
        row = 3
        For Each DR As DataRow In D.Rows

            grid2.SetText(2, row, DR("ProgramName").ToString())
            grid2.SetText(3, row, DR("CourseName").ToString())
            grid2.SetText(4, row, setNQFLEVEL(DR("NQFLevel")).ToString())
            grid2.SetText(5, row, setNQFFIELD(DR("NQFField")).ToString())
            grid2.SetText(6, row, DR("Credit").ToString())
            grid2.SetText(7, row, DR("CreditBearing").ToString())
            grid2.SetText(8, row, DR("EnrolmentTotal").ToString())

            row = row + 1
        Next
    End Sub

    ''' <summary>
    ''' Uses the same unsaved-data check as the other navigation buttons before opening the main
    ''' menu.
    ''' </summary>
    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses the same unsaved-data check, then moves forward to the next learner-information form.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        frmLearnerInformation3.Show()
        setStatus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing with gStatus equal to 0 ends the whole application; otherwise resetStatus runs and
    ''' only this form closes. The navigation handlers call setStatus before Close, so this check
    ''' sees whatever value setStatus leaves.
    ''' </summary>
    Private Sub frmStudentEnrolment_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    ''' <summary>
    ''' Any edit in either grid sets the yellow unsaved flag; only cmdSave_Click clears it.
    ''' </summary>
    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub grid2_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid2.EditChange
        cmdSave.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Builds the combined sheet, prints it in landscape with the college header and set margins,
    ''' then shrinks "result" back to one cell so the built data is not kept.
    ''' </summary>
    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        Call BuildSheet()

        result.PrintOrientation = FPSpread.PrintOrientationConstants.PrintOrientationLandscape
        result.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        result.PrintMarginTop = 530
        result.PrintMarginLeft = 490
        result.PrintSheet()
        result.MaxRows = 1
        result.MaxCols = 1
    End Sub

    ''' <summary>
    ''' Builds the printable sheet in "result". Grid rows 1 to 7 are copied as they are, grid2 is
    ''' placed from row 9 with its 8 columns spread over 18 through cell spans, two title rows are
    ''' inserted on top, and the sheet is cut off after the last course row.
    ''' </summary>
    Private Sub BuildSheet()
        Dim i, j As Integer
        Dim tmpStr As String
        Dim tmpStr2 As String

        ' The row count covers both grids plus the spacer rows; the end of the method trims it.
        result.MaxRows = grid.MaxRows + grid2.MaxRows + 2
        result.MaxCols = 18


        j = 0
        i = 0

        For j = 1 To 18
            result.set_ColWidth(j, 5)
        Next

        result.set_ColWidth(1, 6)
        result.set_ColWidth(18, 7)

        ' Grid columns 1 to 15 and rows 1 to 7 go to the same cells, so the spans below assume the
        ' grid's own header layout.
        For i = 1 To 7   'start from top of grid
            For j = 1 To 15  'left to right
                grid.Col = j
                grid.Row = i
                result.SetText(j, i, grid.Value.ToString)
            Next j
        Next i

        ' AddCellSpan takes column, row, column count and row count. For example, this call merges
        ' column 1 over rows 1 to 3.
        result.AddCellSpan(1, 1, 1, 3)
        result.AddCellSpan(2, 1, 13, 1)
        result.AddCellSpan(2, 2, 1, 2)
        result.AddCellSpan(13, 2, 2, 1)
        result.AddCellSpan(1, 7, 2, 1)
        result.AddCellSpan(15, 2, 4, 6)

        ' This merges the header cells of each two-column male/female pair for the five population
        ' groups.
        For j = 3 To 11 Step 2
            result.AddCellSpan(j, 2, 2, 1)
        Next

        For i = 2 To 7
            For j = 3 To 14
                result.Row = i
                result.Col = j
                result.TypeHAlign = FPSpread.TypeHAlignConstants.TypeHAlignCenter
                result.TypeVAlign = FPSpread.TypeVAlignConstants.TypeVAlignCenter
            Next j
        Next i
        result.Row = 2
        result.Col = 2

        result.TypeHAlign = FPSpread.TypeHAlignConstants.TypeHAlignCenter
        result.TypeVAlign = FPSpread.TypeVAlignConstants.TypeVAlignCenter

        ' Row 8 becomes a tall, full-width blank separator between the two tables.
        result.set_RowHeight(8, 30)
        result.AddCellSpan(1, 8, 18, 1)

        ' Grid2 row i lands on result row i+8. Row 1 is the section title across columns 2 to 18,
        ' row 2 is the column header, and the rest are course rows.
        For i = 1 To 402
            Select Case i
                Case 1
                    result.AddCellSpan(2, i + 8, 17, 1)
                Case 2
                    result.set_RowHeight(i + 8, 20)
                    result.Row = i + 8
                    result.TypeEditMultiLine = True
                Case Else
                    result.Row = i + 8
                    result.TypeHAlign = FPSpread.TypeHAlignConstants.TypeHAlignLeft
            End Select

            ' Grid2 columns map as 1 to 1, 2 to 2–5, 3 to 6–9, 4 to 10–11, 5 to 12–14, 6 to 15, 7
            ' to 16–17 and 8 to 18; each span width matches the next starting column.
            For j = 1 To 8
                Select Case j
                    Case 1
                        grid2.Col = j
                        grid2.Row = i
                        result.SetText(1, i + 8, grid2.Value.ToString)
                    Case 2
                        grid2.Col = j
                        grid2.Row = i
                        result.SetText(2, i + 8, grid2.Value.ToString)
                        result.AddCellSpan(2, i + 8, 4, 1)
                    Case 3
                        grid2.Col = j
                        grid2.Row = i
                        result.SetText(6, i + 8, grid2.Value.ToString)
                        result.AddCellSpan(6, i + 8, 4, 1)
                    Case 4
                        grid2.Col = j
                        grid2.Row = i
                        tmpStr = ""

                        ' A level code in the cell is shown as text; text that is not a code
                        ' prints blank.
                        Select Case grid2.Value.ToString
                            Case "1"
                                tmpStr = "Level 01"
                            Case "2"
                                tmpStr = "Level 02"
                            Case "3"
                                tmpStr = "Level 03"
                            Case "4"
                                tmpStr = "Level 04"
                            Case "5"
                                tmpStr = "Level 05"
                            Case "6"
                                tmpStr = "Level 06"
                            Case "7"
                                tmpStr = "Pending"
                            Case "8"
                                tmpStr = "Unknown/Other"
                            Case Else
                                tmpStr = ""
                        End Select

                        result.SetText(10, i + 8, tmpStr)
                        result.AddCellSpan(10, i + 8, 2, 1)
                    Case 5
                        grid2.Col = j
                        grid2.Row = i
                        tmpStr2 = ""

                        ' Unlike the level column, field text that is not a code is printed as it
                        ' stands.
                        Select Case grid2.Value.ToString
                            Case "1"
                                tmpStr2 = "Agriculture"
                            Case "2"
                                tmpStr2 = "Art and Music"
                            Case "3"
                                tmpStr2 = "Business Studies"
                            Case "4"
                                tmpStr2 = "Educare and Social Services"
                            Case "5"
                                tmpStr2 = "Engineering"
                            Case "6"
                                tmpStr2 = "Utility Studies"
                            Case "7"
                                tmpStr2 = "Unknown/Other"
                            Case Else
                                tmpStr2 = grid2.Value.ToString
                        End Select

                        result.SetText(12, i + 8, tmpStr2)
                        result.AddCellSpan(12, i + 8, 3, 1)
                    Case 6
                        grid2.Col = j
                        grid2.Row = i
                        result.SetText(15, i + 8, grid2.Value.ToString)
                    Case 7
                        grid2.Col = j
                        grid2.Row = i
                        result.SetText(16, i + 8, grid2.Value.ToString)
                        result.AddCellSpan(16, i + 8, 2, 1)
                    Case 8
                        grid2.Col = j
                        grid2.Row = i
                        result.SetText(18, i + 8, grid2.Value.ToString)
                End Select
                grid2.Col = j
                grid2.Row = i
            Next j
        Next i
        result.AddCellSpan(2, 9, 17, 1)
        result.set_ColWidth(2, 8)
        result.set_ColWidth(18, 10)

        For j = 2 To 18
            result.Col = j
            result.Row = 10

            result.TypeHAlign = FPSpread.TypeHAlignConstants.TypeHAlignCenter
            result.TypeVAlign = FPSpread.TypeVAlignConstants.TypeVAlignCenter

        Next j

        ' Columns 13 to 18 hold the field, credit and total values, which are centred on every
        ' course row.
        For i = 11 To 409
            For j = 13 To 18
                result.Col = j
                result.Row = i

                result.TypeHAlign = FPSpread.TypeHAlignConstants.TypeHAlignCenter
                result.TypeVAlign = FPSpread.TypeVAlignConstants.TypeVAlignCenter
            Next j
        Next i


        result.AddCellSpan(1, 9, 1, 2)

        result.AddCellSpan(14, 1, 5, 7)
        ' Inserting two rows at the top moves everything down by 2, so grid2's header row 2 is now
        ' row 12 and its first course row 3 is now row 13.
        result.InsertRows(1, 2)
        result.AddCellSpan(1, 1, 18, 1)
        result.AddCellSpan(1, 2, 18, 1)

        result.AddCellSpan(15, 3, 4, 7)

        result.SetText(1, 1, "TVET College: " & gCollegeName & " : " & gCollegeEMIS)
        result.SetText(1, 2, "Student Enrolment Information")

        result.set_RowHeight(1, 20)

        ' This overwrites the level header cell in the moved header row.
        result.SetText(10, 12, "NQF Level")
        Dim tmpEndRow As Integer = 0
        Dim tmpCol As Integer = 2
        ' Scans program names in column 2 from the first course row and cuts the sheet at the row
        ' before the first blank or single-space cell. For example, with 5 courses, rows 13 to 17
        ' are filled, row 18 is blank, and MaxRows becomes 17.
        For tmpRow As Integer = 13 To result.MaxRows
            result.Row = tmpRow
            result.Col = tmpCol
            If result.Value.ToString = "" Or result.Value.ToString = " " Then
                tmpEndRow = tmpRow - 1
                Exit For
            End If
        Next
        result.MaxRows = tmpEndRow
    End Sub

End Class
