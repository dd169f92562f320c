''' <summary>
''' Shows and edits student counts for levels 4 to 6 in a spreadsheet grid for the current college,
''' campus and survey year, broken down by vocational field, race code and gender code. Get191 fills
''' three grid blocks from tbl_StudentPopulationGroup191, and Save191 replaces the stored rows with
''' the grid's non-zero cells. The Save button's yellow back colour acts as the unsaved-changes
''' flag: grid edits set it, a save clears it, and every navigation button asks for confirmation
''' while it is set. Navigation calls setStatus before Me.Close, and FormClosing then exits the
''' whole application only when gStatus is 0.
''' </summary>
Public Class frmLearnerInformationn

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' Yellow means the grid has edits that have not been saved, so leaving now would lose them
        ' unless the user agrees.
        If cmdSave.BackColor = System.Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmStudentRegistration4.Show()
        setStatus()
        Me.Close()
    End Sub
    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        If cmdSave.BackColor = System.Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' The header names the college and its EMIS number so the printed sheet identifies which
        ' college it belongs to.
        grid.PrintHeader = "TVET College " + gCollegeName + ": " + gCollegeEMIS.ToString()
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub Get191()
        ' Clears columns 3 to 12 of the three blocks (rows 4-9, 15-20 and 26-31), the same cells
        ' Save191 reads. Cells with no stored row then show blank instead of an earlier value.
        grid.ClearRange(3, 4, 12, 9, True)
        grid.ClearRange(3, 15, 12, 20, True)
        grid.ClearRange(3, 26, 12, 31, True)

        Dim tblEnrolments As DataTable
        Dim intRow As Integer = 0
        Dim intCol As Integer = 0
        ' The filter matches the Delete in Save191, so loading and saving cover the same set of
        ' rows.
        tblEnrolments = ExecuteResultQuery("Select * from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear & " and Nlevel >= 4")

        For Each oRow As DataRow In tblEnrolments.Rows
            ' A level's block starts at a fixed offset plus the vocational field code. Level 4
            ' with field 1 lands on row 4 and field 6 on row 9. Level 5 adds 14, giving rows
            ' 15-20, and level 6 adds 25, giving rows 26-31.
            If CInt(oRow.Item("NLevel")) = 4 Then
                intRow = CInt(oRow.Item("VocationalFieldCD")) + 3
            ElseIf CInt(oRow.Item("NLevel")) = 5 Then
                intRow = CInt(oRow.Item("VocationalFieldCD")) + 14
            ElseIf CInt(oRow.Item("NLevel")) = 6 Then
                intRow = CInt(oRow.Item("VocationalFieldCD")) + 25
            End If

            ' Each race code takes two adjacent columns, gender 1 first. The column is 1 + 2 ×
            ' race + gender, so race 2 with gender 1 gives column 5.
            Select Case oRow.Item("racecd")
                Case 1
                    If oRow.Item("gendercd") = 1 Then
                        intCol = 3
                    End If
                    If oRow.Item("gendercd") = 2 Then
                        intCol = 4
                    End If
                Case 2
                    If oRow.Item("gendercd") = 1 Then
                        intCol = 5
                    End If
                    If oRow.Item("gendercd") = 2 Then
                        intCol = 6
                    End If
                Case 3
                    If oRow.Item("gendercd") = 1 Then
                        intCol = 7
                    End If
                    If oRow.Item("gendercd") = 2 Then
                        intCol = 8
                    End If
                Case 4
                    If oRow.Item("gendercd") = 1 Then
                        intCol = 9
                    End If
                    If oRow.Item("gendercd") = 2 Then
                        intCol = 10
                    End If
                Case 5
                    If oRow.Item("gendercd") = 1 Then
                        intCol = 11
                    End If
                    If oRow.Item("gendercd") = 2 Then
                        intCol = 12
                    End If
            End Select
            ' intRow and intCol are declared outside the loop. A level, race or gender outside the
            ' cases above therefore keeps the position set by the previous record.
            grid.SetText(intCol, intRow, oRow.Item("quantity").ToString)
        Next

    End Sub
    Private Sub Save191()
        Dim sQuantity As String
        Dim iNLevel, iColumn, iRacecd, iVoccd, iGendercd, iRow, iQuantity As Integer

        ' Saving replaces the whole set. All matching rows are deleted first, then one row is
        ' inserted for each non-zero cell.
        ExecuteNonResultQuery("Delete * from tbl_StudentPopulationGroup191 where collegeemisnumber = " & gCollegeEMIS & " and campusemisnumber = " & gCampusEMIS & " and surveyyear = " & gYear & " and Nlevel >= 4")

        iRow = 0
        iColumn = 0
        iNLevel = 0
        iGendercd = 0
        iVoccd = 0
        iRacecd = 0
        sQuantity = ""

        ' The loop also passes the gap rows 10-14 and 21-25. Case Else sets their level to 0, so
        ' the check below skips them.
        For iRow = 4 To 31
            Select Case iRow
                Case 4 To 9
                    iNLevel = 4
                    ' These offsets undo the ones in Get191. For example, row 17 gives level 5 and
                    ' field 17 − 14 = 3.
                    iVoccd = iRow - 3
                Case 15 To 20
                    iNLevel = 5
                    iVoccd = iRow - 14
                Case 26 To 31
                    iNLevel = 6
                    iVoccd = iRow - 25
                Case Else
                    iNLevel = 0
            End Select

            ' Columns 3-12 pair RaceCD 1-5 with GenderCD 1 then 2, e.g. column 8 is race 3,
            ' gender 2.
            For iColumn = 3 To 12
                Select Case iColumn
                    Case 3 To 4
                        iRacecd = 1
                        If iColumn = 3 Then
                            iGendercd = 1
                        Else
                            iGendercd = 2
                        End If

                    Case 5 To 6
                        iRacecd = 2
                        If iColumn = 5 Then
                            iGendercd = 1
                        Else
                            iGendercd = 2
                        End If
                    Case 7 To 8
                        iRacecd = 3
                        If iColumn = 7 Then
                            iGendercd = 1
                        Else
                            iGendercd = 2
                        End If
                    Case 9 To 10
                        iRacecd = 4
                        If iColumn = 9 Then
                            iGendercd = 1
                        Else
                            iGendercd = 2
                        End If
                    Case 11 To 12
                        iRacecd = 5
                        If iColumn = 11 Then
                            iGendercd = 1
                        Else
                            iGendercd = 2
                        End If
                End Select

                If iNLevel <> 0 Then
                    grid.Row = iRow
                    grid.Col = iColumn
                    sQuantity = grid.Value.ToString

                    ' Cells that are empty or not a whole number parse as 0. Like real zeros, they
                    ' are not stored and come back blank after the reload.
                    iQuantity = 0
                    Integer.TryParse(sQuantity, iQuantity)

                    If iQuantity <> 0 Then
                        ExecuteNonResultQuery("Insert into tbl_StudentPopulationGroup191(CollegeEmisNumber,CampusEmisnumber,NLevel,VocationalFieldCD,RaceCD,GenderCD,SurveyYear,Quantity)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & iNLevel & "," & iVoccd & "," & iRacecd & "," & iGendercd & "," & gYear & "," & iQuantity & ")")
                    End If
                End If

            Next
        Next
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' Nothing is written unless the grid has been edited since the last load or save.
        If cmdSave.BackColor <> System.Drawing.Color.Yellow Then
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Save191()
        ' Reloading shows exactly what was stored, so zero and non-numeric entries disappear from
        ' the grid.
        Get191()
        Cursor = Cursors.Default
        ' Restoring the colour of the main-menu button clears the unsaved-changes flag that the
        ' navigation buttons check.
        cmdSave.BackColor = cmdMainMenu.BackColor
    End Sub
    Private Sub frmLearnerInformationn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Student Registration TVET College: " + gCampusName
        Cursor = Cursors.WaitCursor
        Get191()
        Cursor = Cursors.Default
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdSave.BackColor = System.Drawing.Color.Yellow Then
            If ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") = False Then
                Exit Sub
            End If
        End If

        ' Same confirmation flow as the other navigation buttons, but this one moves forward to
        ' the next form.
        frmLearnerInformation2.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmLearnerInformationn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The branch on gStatus decides whether closing this form shuts down the whole application
        ' or only resets the status.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub grid_EditChange(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any edit in the grid marks the data as unsaved. This turns on the confirmation prompts
        ' and lets cmdSave write to the database.
        cmdSave.BackColor = System.Drawing.Color.Yellow
    End Sub

End Class
