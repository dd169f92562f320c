''' <summary>
''' Loads, edits and saves one campus's student enrolment counts for the college, campus and year
''' held in gCollegeEMIS, gCampusEMIS and gYear, using a single spreadsheet grid. On load,
''' GetStudentTotals fills grid rows 4 and 5 and GetAgreements fills rows 10 to 12 and row 17 from
''' three tables. Any grid edit turns the Save button yellow, which is the only unsaved-changes
''' flag. Save writes each grid block back with delete-then-insert and reloads it. Next, Previous
''' and Main Menu all ask before leaving while that flag is set.
''' </summary>
Public Class frmStudentTotals

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        PreviousPage()

    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' A yellow Save button means there are edits not yet written; answering no keeps the user
        ' on this form.
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        ' The target form is shown and setStatus called before Close, so the FormClosing handler
        ' runs after setStatus has acted.
        frmMainMenu.Show()
        setStatus()
        Me.Close()

    End Sub
    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        Me.Cursor = Cursors.WaitCursor
        ' The header is built from the college name and EMIS globals, so they must be set before
        ' printing; the cursor is reset only if PrintSheet returns normally.
        gridStudentTotals.PrintOrientation = FPSpread.PrintOrientationConstants.PrintOrientationLandscape
        gridStudentTotals.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        gridStudentTotals.PrintMarginTop = 530
        gridStudentTotals.PrintMarginLeft = 490
        gridStudentTotals.PrintSheet()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save()
    End Sub

    ''' <summary>
    ''' Persists grid rows 4 (tbl_StudentEnrolment) and 5 (tbl_StudentEnrolmentInternational), one
    ''' database row per non-zero cell in columns 4 to 13.
    ''' </summary>
    Private Sub SaveStudentTotals()


        Dim programme, gender, quantity As Integer
        Dim cellText As String
        Dim c As Integer


        ' All rows for this college, campus and year are removed first, so the inserts below
        ' replace the stored set instead of adding duplicates, and a cell cleared to blank or zero
        ' simply disappears.
        ExecuteNonResultQuery("Delete * from tbl_StudentEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)
        ExecuteNonResultQuery("Delete * from tbl_StudentEnrolmentInternational where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)

        gender = 0
        programme = 0
        quantity = 0

        ' Columns come in gender pairs, even columns gender 1 and odd gender 2; for example c = 9
        ' gives gender 2 and programme 4, so that cell is stored as ProgrammeTypeCD 4, GenderCD 2.
        For c = 4 To 13
            Select Case c
                Case 4, 6, 8, 10, 12
                    gender = 1
                Case 5, 7, 9, 11, 13
                    gender = 2
            End Select

            Select Case c
                Case 4, 5
                    programme = 1
                Case 6, 7
                    programme = 2

                Case 8, 9
                    programme = 4
                Case 10, 11
                    programme = 3
                Case 12, 13
                    programme = 5

            End Select

            cellText = ""
            gridStudentTotals.Col = c
            gridStudentTotals.Row = 4
            cellText = gridStudentTotals.Value.ToString
            ' TryParse leaves quantity 0 for a blank or non-integer cell such as "3.6", and zero
            ' cells are not inserted.
            Integer.TryParse(cellText, quantity)

            If quantity <> 0 Then


                ExecuteNonResultQuery("Insert into tbl_StudentEnrolment(CollegeEmisNumber,CampusEmisnumber,ProgrammeTypeCD,GenderCD,SurveyYear,Quantity)" & _
                   "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & _
                   programme & "," & gender & "," & gYear & "," & quantity & ")")
            End If
        Next



        ' Same column-to-code mapping as the first loop, but reading row 5 into the international
        ' table.
        For c = 4 To 13
            Select Case c
                Case 4, 6, 8, 10, 12
                    gender = 1
                Case 5, 7, 9, 11, 13
                    gender = 2
            End Select

            Select Case c
                Case 4, 5
                    programme = 1
                Case 6, 7
                    programme = 2
                Case 8, 9
                    programme = 4
                Case 10, 11
                    programme = 3
                Case 12, 13
                    programme = 5

            End Select


            cellText = ""
            gridStudentTotals.Col = c
            gridStudentTotals.Row = 5
            cellText = gridStudentTotals.Value.ToString
            Integer.TryParse(cellText, quantity)
            If quantity <> 0 Then
                ExecuteNonResultQuery("Insert into tbl_StudentEnrolmentInternational(CollegeEmisNumber,CampusEmisnumber,ProgrammeTypeCD,GenderCD,SurveyYear,Quantity)" & _
                  "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & _
                  programme & "," & gender & "," & gYear & "," & quantity & ")")


            End If
        Next


    End Sub

    ''' <summary>
    ''' Persists grid rows 10 to 12 and the two cells of row 17 into tbl_StudentCategories, after
    ''' deleting the stored rows for this college, campus and year.
    ''' </summary>
    Private Sub SaveAgreements()


        Dim category, programme, gender, value As Integer
        Dim cellText As String
        Dim c, r As Integer

        value = 0
        cellText = ""
        c = 0

        ExecuteNonResultQuery("Delete * from tbl_Studentcategories where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)

        ' Grid row r gives category r - 9, so rows 10, 11 and 12 become categories 1, 2 and 3.
        For r = 10 To 12


            ' Here columns 3 to 8 pair up as programme 1, 2, 3 with odd columns gender 1 and even
            ' columns gender 2; for example c = 6 gives programme 2, gender 2.
            For c = 3 To 8
                Select Case c
                    Case 3, 5, 7
                        gender = 1
                    Case 4, 6, 8
                        gender = 2
                End Select


                Select Case c
                    Case 3, 4
                        programme = 1
                    Case 5, 6
                        programme = 2
                    Case 7, 8
                        programme = 3
                    Case 9, 10
                        programme = 5
                End Select


                category = r - 9



                gridStudentTotals.Row = r
                gridStudentTotals.Col = c
                cellText = gridStudentTotals.Value.ToString

                Try
                    ' CInt throws on a blank cell, which is caught as 0, but it rounds a decimal
                    ' such as "3.6" to 4 instead of rejecting it as TryParse does above.
                    value = CInt(cellText)
                Catch ex As Exception
                    value = 0
                End Try


                If value = 0 Then
                Else
                    ExecuteNonResultQuery("Insert into tbl_Studentcategories(CollegeEmisNumber,CampusEmisnumber,ProgrammeTypeCD,categoryTypeCD,GenderCD,SurveyYear,Quantity)" & _
                    "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & _
                    programme & "," & category & "," & gender & "," & gYear & "," & value & ")")

                End If

            Next


        Next


        ' Row 17 holds a separate pair of counts in columns 7 (gender 1) and 8 (gender 2).
        For c = 7 To 8
            gridStudentTotals.Row = 17
            gridStudentTotals.Col = c

            Select Case c
                Case 7
                    gender = 1
                Case 8
                    gender = 2

            End Select

            ' Row 17 is stored with programme 0 and category 4; GetAgreements relies on programme
            ' 0 to send these rows back to row 17.
            programme = 0


            category = 4

            cellText = gridStudentTotals.Value.ToString

            Try
                value = CInt(cellText)
            Catch ex As Exception
                value = 0
            End Try


            If value = 0 Then
            Else



                ExecuteNonResultQuery("Insert into tbl_StudentCategories(CollegeEmisNumber,CampusEmisnumber,ProgrammeTypeCD,categoryTypeCD,GenderCD,SurveyYear,Quantity)" & _
                   "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & _
                   programme & "," & category & "," & gender & "," & gYear & "," & value & ")")

            End If
        Next


    End Sub
    Private Sub frmStudentTotals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see key presses before the focused grid does.
        SetKeyPreview(Me)
        Me.KeyPreview = True
        Me.Text = "Student Enrolment TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' Both loaders write into the grid, so the cells start blank and only stored non-zero
        ' values appear.
        GetStudentTotals()
        GetAgreements()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reverses SaveAgreements: each tbl_StudentCategories row is placed in the grid cell chosen by
    ''' its programme, gender and category codes.
    ''' </summary>
    Private Sub GetAgreements()
        Dim row, col As Integer
        Dim dtCategories As DataTable
        Dim r As DataRow = Nothing

        dtCategories = ExecuteResultQuery("Select * from tbl_studentcategories where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)

        col = 0
        row = 0
        For Each r In dtCategories.Rows()

            ' Programme picks the column pair and gender the column within it; programme 0 also
            ' fixes the row at 17, and programmes 3 and 5 both land in columns 7 and 8.
            Select Case CInt(r("programmetypeCD"))
                Case 0

                    If r("genderCd") = 1 Then col = 7
                    If r("genderCd") = 2 Then col = 8
                    row = 17
                Case 1
                    If r("genderCd") = 1 Then col = 3
                    If r("genderCd") = 2 Then col = 4

                Case 2
                    If r("genderCd") = 1 Then col = 5
                    If r("genderCd") = 2 Then col = 6

                Case 3
                    If r("genderCd") = 1 Then col = 7
                    If r("genderCd") = 2 Then col = 8
                Case 5
                    If r("genderCd") = 1 Then col = 7
                    If r("genderCd") = 2 Then col = 8

            End Select


            ' Other programmes take row category + 9, for example category 2 goes to row 11;
            ' programme 0 rows are excluded because their category 4 would give row 13 instead of
            ' 17.
            If CInt(r("programmetypeCD").ToString) <> 0 Then
                row = r("categorytypecd") + 9
            End If

            ' A stored zero leaves the cell blank, matching how a fresh grid looks.
            If r("quantity") = 0 Then
            Else
                gridStudentTotals.SetText(col, row, r("quantity").ToString)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Reverses SaveStudentTotals: local rows go to grid row 4 and international rows to row 5, in
    ''' columns chosen by programme and gender.
    ''' </summary>
    Private Sub GetStudentTotals()
        Dim col As Integer
        Dim dtLocal, dtInternational As DataTable
        Dim r As DataRow = Nothing


        dtLocal = ExecuteResultQuery("Select * from tbl_studentEnrolment where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)
        dtInternational = ExecuteResultQuery("Select * from tbl_studentEnrolmentInternational where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear)

        col = 0


        For Each r In dtLocal.Rows()

            ' Programme 3 maps to columns 10 and 11 and programme 4 to columns 8 and 9, mirroring
            ' the save loop; for example programme 4, gender 1 goes to column 8.
            Select Case CInt(r("programmetypeCD"))

                Case 1

                    If r("genderCd") = 1 Then col = 4
                    If r("genderCd") = 2 Then col = 5

                Case 2

                    If r("genderCd") = 1 Then col = 6
                    If r("genderCd") = 2 Then col = 7

                Case 3
                    If r("genderCd") = 1 Then col = 10
                    If r("genderCd") = 2 Then col = 11
                Case 4
                    If r("genderCd") = 1 Then col = 8
                    If r("genderCd") = 2 Then col = 9

                Case 5
                    If r("genderCd") = 1 Then col = 12
                    If r("genderCd") = 2 Then col = 13

            End Select

            ' col is not reset per row, so a row whose codes match no case is written to the
            ' column used by the previous row.
            gridStudentTotals.SetText(col, 4, r("quantity").ToString)

        Next

        r = Nothing


        For Each r In dtInternational.Rows()

            Select Case CInt(r("programmetypeCD"))

                Case 1

                    If r("genderCd") = 1 Then col = 4
                    If r("genderCd") = 2 Then col = 5

                Case 2

                    If r("genderCd") = 1 Then col = 6
                    If r("genderCd") = 2 Then col = 7

                Case 3
                    If r("genderCd") = 1 Then col = 10
                    If r("genderCd") = 2 Then col = 11
                Case 4
                    If r("genderCd") = 1 Then col = 8
                    If r("genderCd") = 2 Then col = 9

                Case 5
                    If r("genderCd") = 1 Then col = 12
                    If r("genderCd") = 2 Then col = 13

            End Select


            gridStudentTotals.SetText(col, 5, r("quantity").ToString)

        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        NextPage()
    End Sub

    ''' <summary>
    ''' When gStatus is 0 closing this form ends the whole application; otherwise resetStatus runs,
    ''' which is the path taken after the navigation methods have called setStatus.
    ''' </summary>
    Private Sub frmStudentTotals_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()

        Else
            resetStatus()
        End If
    End Sub

    Private Sub gridStudentTotals_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridStudentTotals.EditChange
        ' Any keystroke edit in the grid marks the page as unsaved; Save and the navigation
        ' prompts read only this colour.
        cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub frmStudentTotals_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    ''' <summary>
    ''' Does nothing unless edits are pending, then writes both grid blocks and reloads them from
    ''' the database.
    ''' </summary>
    Private Sub Save()
        If cmdSave.BackColor <> Color.Yellow Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        SaveStudentTotals()

        SaveAgreements()
        ' The edited areas are cleared before reloading so cells that were saved as blank or zero
        ' show empty, exactly as after a fresh load.
        gridStudentTotals.ClearRange(4, 4, 13, 5, True)
        GetStudentTotals()
        gridStudentTotals.ClearRange(3, 10, 8, 12, True)
        gridStudentTotals.ClearRange(7, 17, 8, 17, True)
        GetAgreements()

        Me.Cursor = Cursors.Default
        ' Copying the Main Menu button colour clears the unsaved flag, since only yellow counts as
        ' unsaved.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub

    ''' <summary>
    ''' Goes forward to frmStudentReg, asking first if edits are unsaved.
    ''' </summary>
    Private Sub NextPage()
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmStudentReg.Show()
        setStatus()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Goes back to frmStaffInformation with the same unsaved-data prompt as NextPage.
    ''' </summary>
    Private Sub PreviousPage()
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        frmStaffInformation.Show()
        setStatus()

        Me.Close()

    End Sub

End Class
