''' <summary>
''' Drives the student pages through their buttons and checks that typed counts survive a save, a
''' move away with Next and a return with Previous, and what ends up in the database tables. It also
''' checks that a cell cleared before a second save loses its stored row. Each test runs its steps
''' inside InProgram after ChosenSite and opens its page from the main menu. Forms are fetched again
''' with OpenForm after every navigation, so assertions read the page currently shown. Stored
''' flattens a query result into one string, so a single comparison checks both the rows and their
''' order.
''' </summary>
Public Class StudentTests1

    ''' <summary>
    ''' Rows are joined by spaces and fields by commas, so rows (2,2,2,7) and (0,4,2,4) become
    ''' "2,2,2,7 0,4,2,4", and no rows give an empty string. Row order comes from the query, which
    ''' is why multi-row checks add order by.
    ''' </summary>
    Private Shared Function Stored(ByVal sql As String) As String
        Return String.Join(" ", ExecuteResultQuery(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    <Fact>
    Public Sub StudentTotalsCountsComeBackAndAClearedCountIsGone()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdStudentTotals.PerformClick()
                Dim grid = OpenForm(Of frmStudentTotals)().gridStudentTotals
                TypeInto(grid, 8, 4, "12")
                TypeInto(grid, 13, 5, "3")
                TypeInto(grid, 6, 11, "7")
                TypeInto(grid, 8, 17, "4")
                ' The first save stores all four counts; the second save, after the cell is
                ' cleared, has to remove the stored 12 rather than keep it.
                OpenForm(Of frmStudentTotals)().cmdSave.PerformClick()
                TypeInto(grid, 8, 4, "")
                OpenForm(Of frmStudentTotals)().cmdSave.PerformClick()
                OpenForm(Of frmStudentTotals)().cmdNext.PerformClick()
                ' Going to the registration page and back makes the totals page load its cells
                ' from the database instead of showing what was typed.
                OpenForm(Of frmStudentReg)().cmdPrevious.PerformClick()
                grid = OpenForm(Of frmStudentTotals)().gridStudentTotals
                Assert.Equal({"", "3", "7", "4"}, {GetSpreadCellValue(grid, 8, 4), GetSpreadCellValue(grid, 13, 5), GetSpreadCellValue(grid, 6, 11), GetSpreadCellValue(grid, 8, 17)})
                ' The cleared 12 was the only count for this table, so an empty result shows its
                ' row was deleted.
                Assert.Equal("", Stored("select ProgrammeTypeCD, GenderCD, Quantity from tbl_StudentEnrolment"))
                ' The 3 typed at column 13, row 5 is stored as programme type 5, gender 2.
                Assert.Equal("5,2,3", Stored("select ProgrammeTypeCD, GenderCD, Quantity from tbl_StudentEnrolmentInternational"))
                Assert.Equal("2,2,2,7 0,4,2,4", Stored("select ProgrammeTypeCD, CategoryTypeCD, GenderCD, Quantity from tbl_StudentCategories order by CategoryTypeCD"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationsByTypeComeBackAndAClearedCountIsGone()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdRegistrations.PerformClick()
                Dim grid = OpenForm(Of frmStudentReg)().gridStudentRegistrations
                TypeInto(grid, 3, 3, "40")
                TypeInto(grid, 4, 8, "9")
                OpenForm(Of frmStudentReg)().cmdSave.PerformClick()
                TypeInto(grid, 3, 3, "")
                OpenForm(Of frmStudentReg)().cmdSave.PerformClick()
                OpenForm(Of frmStudentReg)().cmdNext.PerformClick()
                ' Previous from the qualification page comes back to the registration page and
                ' reloads its grid.
                OpenForm(Of frmOccQ)().cmdPrevious.PerformClick()
                grid = OpenForm(Of frmStudentReg)().gridStudentRegistrations
                Assert.Equal({"", "9"}, {GetSpreadCellValue(grid, 3, 3), GetSpreadCellValue(grid, 4, 8)})
                ' Only the 9 at column 4, row 8 is left, stored as registration type 6, gender 2.
                Assert.Equal("6,2,9", Stored("select RegistrationTypeCD, GenderCD, Quantity from tbl_StudentRegistration"))
            End Sub)
    End Sub

    <Fact>
    Public Sub QualificationsAddedToTheListArePickedGivenTotalsSavedAndOneRemoved()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdOccQ.PerformClick()
                Dim page As frmOccQ = OpenForm(Of frmOccQ)()
                For Each q As String() In {({"58761", "Bricklayer", "12", "3"}), ({"60010", "Hairdresser", "11", "4"})}
                    ' The handler is registered before cmdAdd opens the dialog; the empty-text
                    ' check makes the second opening start blank rather than keep the first entry.
                    WhenShown(Of frmAddQualification)(
                        Sub(dialog)
                            Assert.Equal("", dialog.txtNQFID.Text & dialog.txtTitle.Text & dialog.txtField.Text & dialog.txtLevel.Text)
                            dialog.txtNQFID.Text = q(0)
                            dialog.txtTitle.Text = q(1)
                            dialog.txtField.Text = q(2)
                            dialog.txtLevel.Text = q(3)
                            dialog.cmdAdd.PerformClick()
                        End Sub)
                    page.cmdAdd.PerformClick()
                    ' A new entry is listed as its NQFID and title joined by a space.
                    page.cboSelect.SelectedIndex = page.cboSelect.FindStringExact(q(0) & " " & q(1))
                    page.cmdOK.PerformClick()
                Next
                TypeInto(page.grid, 6, 3, "25")
                TypeInto(page.grid, 6, 4, "8")
                page.cmdSave.PerformClick()
                page.cmdNext.PerformClick()
                OpenForm(Of frmLearnerInformation)().cmdPrevious.PerformClick()
                page = OpenForm(Of frmOccQ)()
                ' Reads columns 1 to 6 of one grid row as a comma-joined line, so the numbering,
                ' qualification fields and total are compared together.
                Dim line = Function(row As Integer) String.Join(",", {1, 2, 3, 4, 5, 6}.Select(Function(c) GetSpreadCellValue(page.grid, c, row)))
                Assert.Equal({"3.1.1,58761,Bricklayer,12,3,25", "3.1.2,60010,Hairdresser,11,4,8"}, {line(3), line(4)})
                page.txtRow.Text = "1"
                page.cmdRemove.PerformClick()
                Assert.Equal({"3.1.1,60010,Hairdresser,11,4,8", "3.1.2,,,,,"}, {line(3), line(4)})
                ' The removal is stored at once, without pressing Save, and the save button is not
                ' marked as changed.
                Assert.Equal("60010,8", Stored("select QualificationID, Total from tbl_QualificationEnrolment"))
                Assert.NotEqual(Color.Yellow, page.cmdSave.BackColor)
                ' Letters in the line box are refused, and a line without a total stops a save
                ' before anything is deleted.
                page.txtRow.Text = "x"
                page.cmdRemove.PerformClick()
                TypeInto(page.grid, 6, 3, "")
                page.cmdSave.PerformClick()
                ' The letter in the line box gives two messages, then the save with an empty total
                ' gives the third.
                Assert.Equal({"Only numbers can be entered.", "Please enter a grid line number between 1 and 20 to remove.", "Please enter Enrolment Total(s) before saving."}, Messages)
                Assert.Equal("60010,8", Stored("select QualificationID, Total from tbl_QualificationEnrolment"))
                ' The save was refused, so the table keeps its earlier row while the button stays
                ' yellow to mark unsaved changes.
                Assert.Equal(Color.Yellow, page.cmdSave.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub LongTitleRowsKeepTheirHeightAcrossTwoSaves()
        InProgram(
            Sub()
                ChosenSite()
                ' Titles of 100, 151 and 1 characters give rows needing two lines, three lines and
                ' one line.
                ExecuteNonResultQuery("insert into lst_Qualifications(NQFID, QualificationTitle, NQFField, NQFLevel)VALUES(?, ?, ?, ?)", 1, New String("a"c, 100), "1", "2")
                ExecuteNonResultQuery("insert into lst_Qualifications(NQFID, QualificationTitle, NQFField, NQFLevel)VALUES(?, ?, ?, ?)", 2, New String("b"c, 151), "1", "2")
                ExecuteNonResultQuery("insert into lst_Qualifications(NQFID, QualificationTitle, NQFField, NQFLevel)VALUES(?, ?, ?, ?)", 3, "c", "1", "2")
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdOccQ.PerformClick()
                Dim page As frmOccQ = OpenForm(Of frmOccQ)()
                For Each item As Integer In {0, 1, 2}
                    page.cboSelect.SelectedIndex = item
                    page.cmdOK.PerformClick()
                Next
                ' The same rows are saved twice, so the heights must not grow or shrink on a
                ' second save.
                For Each total As String In {"6", "7"}
                    TypeInto(page.grid, 6, 3, total)
                    TypeInto(page.grid, 6, 4, total)
                    TypeInto(page.grid, 6, 5, total)
                    page.cmdSave.PerformClick()
                Next
                ' Row 5 holds the one-letter title, so its height is the plain row height that the
                ' other rows are measured against.
                Dim plain As Double = page.grid.RowHeight(5)
                Assert.Equal({2 * plain, 3 * plain}, {page.grid.RowHeight(3), page.grid.RowHeight(4)})
                ' Removing the first line moves the short title up to a row of its own height.
                page.txtRow.Text = "1"
                page.cmdRemove.PerformClick()
                Assert.Equal({3 * plain, plain}, {page.grid.RowHeight(3), page.grid.RowHeight(4)})
            End Sub)
    End Sub

    ''' <summary>
    ''' Occupational levels 1 to 6 (and Report 191 N1-N3 on the level 6 page), page after page with
    ''' Next: on each a count is kept, one cleared before the second save and one too long for a
    ''' whole number is not stored; then each page is opened again with Previous and Next.
    ''' </summary>
    <Fact>
    Public Sub OccupationalLevelCountsComeBackAndClearedCountsAreGone()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdOccQ.PerformClick()
                ' Next from the qualification list opens the level 1 page.
                OpenForm(Of frmOccQ)().cmdNext.PerformClick()
                For level As Integer = 1 To 6
                    ' Each level is a separate page, so the grid is looked up by name on the page
                    ' now shown.
                    Dim grid = Part(Of AxFPSpread.AxvaSpread)("grid")
                    ' Each level puts 10 times its number on its own diagonal cell: level 1 at
                    ' column 3, row 4, and level 6 at column 8, row 9.
                    TypeInto(grid, 2 + level, 3 + level, CStr(10 * level))
                    TypeInto(grid, 12, 15, "1")
                    ' An 11-digit count is typed on every level but has to come back empty after
                    ' the reload.
                    TypeInto(grid, 12, 14, "99999999999")
                    If level = 6 Then TypeInto(grid, 12, 24, "66") : TypeInto(grid, 3, 22, "2")
                    Part(Of Button)("cmdSave").PerformClick()
                    TypeInto(grid, 12, 15, "")
                    If level = 6 Then TypeInto(grid, 3, 22, "")
                    Part(Of Button)("cmdSave").PerformClick()
                    ' Level 6 is the last page, so the loop ends there without Next.
                    If level < 6 Then Part(Of Button)("cmdNext").PerformClick()
                Next
                ' Each diagonal cell maps to its own organising field, race and gender: level 3's
                ' 30 is stored as field 3, race 2, gender 1.
                Assert.Equal("1,1,1,1,10 2,2,1,2,20 3,3,2,1,30 4,4,2,2,40 5,5,3,1,50 6,6,3,2,60", Stored("select OccLevel, OrganisingFieldCD, RaceCD, GenderCD, Quantity from tbl_StudentPopulationGroupOcc order by OccLevel"))
                Assert.Equal("3,5,2,66", Stored("select NLevel, RaceCD, GenderCD, Quantity from tbl_StudentPopulationGroup191"))
                ' The current level decides the button: from 6, Previous opens 5, Next returns to
                ' 6, then Previous walks down to 1.
                Dim now As Integer = 6
                For Each level As Integer In {5, 6, 5, 4, 3, 2, 1}
                    Part(Of Button)(If(level > now, "cmdNext", "cmdPrevious")).PerformClick()
                    now = level
                    Dim grid = Part(Of AxFPSpread.AxvaSpread)("grid")
                    Assert.Equal({CStr(10 * level), "", ""}, {GetSpreadCellValue(grid, 2 + level, 3 + level), GetSpreadCellValue(grid, 12, 15), GetSpreadCellValue(grid, 12, 14)})
                    If level = 6 Then Assert.Equal({"66", ""}, {GetSpreadCellValue(grid, 12, 24), GetSpreadCellValue(grid, 3, 22)})
                Next
                ' Previous from level 2 ends on a frmLearnerInformation page, the same type that
                ' Next from the qualification list opens.
                Assert.IsType(Of frmLearnerInformation)(OpenForm(Of Form)())
            End Sub)
    End Sub
End Class
