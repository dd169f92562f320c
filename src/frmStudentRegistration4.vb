''' <summary>
''' Data-entry form for two grids on one sheet: counts per organising field by race and gender (rows
''' 4 to 15) and counts per level by race and gender (rows 22 to 24). The Save button's yellow back
''' colour is the only record of unsaved edits.
''' </summary>
Public Class frmStudentRegistration4

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' Yellow is set by grid_EditChange and cleared by a successful save, so this asks only
        ' when there are edits.
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If
        ' setStatus must run before Close. FormClosing exits the whole application when gStatus is
        ' 0 and only resets it otherwise.
        frmStudenRegistration3.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' Handle save in here - and add warning
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' prints the active sheet
        With grid
            ' The header takes the college name and EMIS number from globals, so the printout
            ' names the college but not the campus.
            grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
            grid.PrintMarginTop = 530
            grid.PrintMarginLeft = 490
            grid.PrintSheet()
        End With
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Nothing is written unless an edit has been made since the last load or save.
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed - redraw
            Me.Cursor = Cursors.WaitCursor
            ' Both save routines delete this campus's rows for the year and then re-insert them
            ' from the grid. The whole visible range is therefore the stored state.
            SaveLearnerInformation()
            Save191()

            ' Reloading makes the grid show exactly what was stored. Cells holding 0 come back
            ' blank because zero counts are never inserted.
            GetLearnerInformation()
            Get191()
            Me.Cursor = Cursors.Default
            ' Restores the Save button to the normal button colour, which clears the unsaved flag.
            cmdSave.BackColor = cmdMainMenu.BackColor
        End If
    End Sub

    Private Sub frmStudentRegistration4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " & gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' Clear the decision values
        grid.ClearRange(3, 4, 12, 15, True)
        grid.ClearRange(3, 22, 12, 24, True)
        GetLearnerInformation()
        Get191()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads OccLevel 6 counts into rows 4 to 15. The spread API takes column before row.
    ''' </summary>
    Private Sub GetLearnerInformation()
        ' Read back all values
        Dim DR As DataRow
        Dim dt As DataTable
        Dim rc As Integer
        Dim cc As Integer
        Dim Irow As Integer
        Dim icol As Integer
        grid.ClearRange(3, 4, 12, 15, True)
        dt = ExecuteResultQuery("Select * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 6 and surveyyear = " & gYear)
        For Each DR In dt.Rows
            ' Cycle through the database results.. and use the Indexes...
            rc = CInt(DR.Item("OrganisingFieldCD").ToString()) + 3
            cc = 0

            ' Row 1
            Select Case CInt(DR.Item("racecd"))
                ' Column = 1 + 2 × race + (gender − 1). For example, race 3 female gives 1 + 6 + 1
                ' = 8.
                Case 1
                    If DR.Item("gendercd") = 1 Then cc = 3
                    If DR.Item("gendercd") = 2 Then cc = 4
                Case 2
                    If DR.Item("gendercd") = 1 Then cc = 5
                    If DR.Item("gendercd") = 2 Then cc = 6
                Case 3
                    If DR.Item("gendercd") = 1 Then cc = 7
                    If DR.Item("gendercd") = 2 Then cc = 8
                Case 4
                    If DR.Item("gendercd") = 1 Then cc = 9
                    If DR.Item("gendercd") = 2 Then cc = 10
                Case 5
                    If DR.Item("gendercd") = 1 Then cc = 11
                    If DR.Item("gendercd") = 2 Then cc = 12
            End Select
            grid.SetText(cc, rc, DR.Item("quantity").ToString())
        Next
    End Sub

    ''' <summary>
    ''' Writes rows 4 to 15, columns 3 to 12, as OccLevel 6 records.
    ''' </summary>
    Private Sub SaveLearnerInformation()
        ' Save all the values to the Table
        Dim rc As Integer           ' Race {Row}
        Dim LDelete As String
        Dim gc As Integer           ' Gender {Col}
        Dim Vocfld As Integer
        Dim NLevel As Integer
        Dim Irow As Integer
        Dim Col As Integer
        Dim Icol As Integer

        ' Delete all records for that year
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroupOcc where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and Occlevel = 6 and surveyyear = " & gYear)
        Irow = 0
        Col = 0
        LDelete = ""
        icol = 0
        Vocfld = 0
        gc = 0
        rc = 0

        ' First Row in grid grid = 4
        For Col = 4 To 15

            ' Here Col walks grid rows and Irow walks grid columns. rc is the organising field 1
            ' to 12.
            rc = Col - 3
            For Irow = 3 To 12

                ' Even column offsets are male (1) and odd offsets are female (2).
                Select Case Irow - 3
                    Case 0, 2, 4, 6, 8
                        gc = 1
                        ' Male
                    Case 1, 3, 5, 7, 9
                        gc = 2
                        ' Female
                End Select

                ' NLevel holds the race code 1 to 5 here and is written to RaceCD.
                Select Case Irow - 3
                    Case 0, 1         '   African
                        NLevel = 1
                    Case 2, 3         '   coloured
                        NLevel = 2
                    Case 4, 5         '   indian
                        NLevel = 3
                    Case 6, 7         '   white
                        NLevel = 4
                    Case 8, 9         '   other
                        NLevel = 5

                End Select
                ' Row and Col must both be set before Value reads the intended cell.
                grid.Col = Irow
                grid.Row = Col
                LDelete = grid.Value.ToString
                ' Empty and "0" cells are not stored, nor is text that is not a whole number, as in
                ' Save191.
                If LDelete = "" Or LDelete = "0" Or Not Integer.TryParse(LDelete, Nothing) Then
                Else
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroupOcc(CollegeEmisNumber,CampusEmisnumber,OrganisingFieldCD,RaceCD,GenderCD,OccLevel,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & rc & "," & NLevel & "," & gc & ", 6," & gYear & "," & CInt(LDelete) & ")")
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Writes rows 22 to 24, columns 3 to 12. Only Nlevel below 4 is deleted first, so records with
    ''' a higher Nlevel are kept.
    ''' </summary>
    Private Sub Save191()
        ' Save all the values to the Table
        Dim rc As Integer
        Dim LDelete As String
        Dim gc As Integer
        Dim Vocfld As Integer
        Dim NLevel As Integer
        Dim Irow As Integer
        Dim Icol As Integer
        Dim Col As Integer
        Dim LValue As Integer
        ' Delete all records for that year
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear & " and Nlevel < 4")

        Irow = 0
        Col = 0
        Vocfld = 0
        gc = 0
        Irow = 0
        rc = 0
        LDelete = ""
        ' First Row in grid = 4
        For Col = 3 To 12
            For Irow = 22 To 24
                ' Row 22 gives 1 and row 24 gives 3. Get191 maps that value back to the row
                ' through NLevel.
                rc = Irow - 21
                Vocfld = Irow - 21         ' 21 = row 22...

                Select Case Col - 3
                    Case 0, 2, 4, 6, 8
                        gc = 1
                        ' Male
                    Case 1, 3, 5, 7, 9
                        gc = 2
                        ' Female
                End Select

                Select Case Col - 3
                    Case 0, 1         '   African
                        NLevel = 1
                    Case 2, 3         '   coloured
                        NLevel = 2
                    Case 4, 5         '   indian
                        NLevel = 3
                    Case 6, 7         '   white
                        NLevel = 4
                    Case 8, 9         '   other
                        NLevel = 5
                End Select
                grid.Row = Irow
                grid.Col = Col
                LDelete = grid.Value.ToString
                ' Verify that LDelete is a number else CInt(LDelete)=0
                ' =============================================================

                Dim exString As Exception
                Dim LCInt As Integer = 0
                ' Text that CInt cannot convert counts as 0 and is skipped.
                Try
                    LCInt = CInt(LDelete)
                Catch exString
                    LCInt = 0
                End Try

                If LCInt <> 0 Then
                    ' Column order matters: Vocfld goes to NLevel, rc to VocationalFieldCD and the
                    ' race value to RaceCD.
                    ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroup191(CollegeEmisNumber,CampusEmisnumber,NLevel,VocationalFieldCD,RaceCD,GenderCD,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & Vocfld & "," & rc & "," & NLevel & "," & gc & "," & gYear & "," & LCInt & ")")
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Loads Nlevel 1 to 3 into rows 22 to 24. Here rc is the column, using the same race and
    ''' gender layout as GetLearnerInformation.
    ''' </summary>
    Private Sub Get191()
        ' Get all the Values from the Table
        Dim DR As DataRow
        Dim dt As DataTable
        Dim rc As Integer = 0
        Dim vl As Integer = 0
        grid.ClearRange(3, 22, 12, 24, True)
        dt = ExecuteResultQuery("Select * from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear & " and Nlevel < 4 ")
        For Each DR In dt.Rows
            ' Cycle through the database results.. and use the Indexes... 
            ' Race
            Select Case DR.Item("racecd")
                Case 1
                    If DR.Item("gendercd") = 1 Then rc = 3
                    If DR.Item("gendercd") = 2 Then rc = 4
                Case 2
                    If DR.Item("gendercd") = 1 Then rc = 5
                    If DR.Item("gendercd") = 2 Then rc = 6
                Case 3
                    If DR.Item("gendercd") = 1 Then rc = 7
                    If DR.Item("gendercd") = 2 Then rc = 8
                Case 4
                    If DR.Item("gendercd") = 1 Then rc = 9
                    If DR.Item("gendercd") = 2 Then rc = 10
                Case 5
                    If DR.Item("gendercd") = 1 Then rc = 11
                    If DR.Item("gendercd") = 2 Then rc = 12
            End Select
            ' NLevel 1, 2 and 3 fill rows 22, 23 and 24. Zero quantities stay blank after the
            ' clear.
            If DR.Item("NLevel") = 1 Then
                If DR.Item("quantity") = 0 Then
                Else
                    grid.SetText(rc, 22, DR.Item("quantity").ToString())
                End If
            ElseIf DR.Item("NLevel") = 2 Then
                If DR.Item("quantity") = 0 Then
                Else
                    grid.SetText(rc, 23, DR.Item("quantity").ToString())
                End If
            ElseIf DR.Item("NLevel") = 3 Then
                If DR.Item("quantity") = 0 Then
                Else
                    grid.SetText(rc, 24, DR.Item("quantity").ToString())
                End If
            End If
        Next
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = Color.Yellow Then
            ' Cells have been changed
            If Not ShowQuestion("You have NOT saved your data" & Chr(13) & Chr(10) & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then
                Exit Sub
            End If
        End If

        frmLearnerInformationn.Show()
        setStatus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing with the window's own close box skips setStatus. With gStatus 0 that ends the
    ''' application.
    ''' </summary>
    Private Sub frmStudentRegistration4_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    ''' <summary>
    ''' Any keystroke in a cell marks the page as unsaved, even if the value ends up unchanged.
    ''' </summary>
    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        cmdSave.BackColor = Color.Yellow
    End Sub
End Class
