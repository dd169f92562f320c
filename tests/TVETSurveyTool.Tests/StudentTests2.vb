''' <summary>
''' Checks the Report 191 and Annexure A page chain, the age page, the NSC and short course page and
''' the Annexure A total on page 4. Counts typed and saved must come back when a page is opened
''' again. Totals on screen must follow the typed counts. The print tests compare two bitmaps from
''' Printed and use the rows ChangedRows lists, so they check where a printed page changed rather
''' than what text it holds.
''' </summary>
Public Class StudentTests2

    <Fact>
    Public Sub CountsTypedFromReport191ToAnnexureAComeBackWhenThePagesOpenAgain()
        ' Each page with the cells typed into it (column, row, count): every level block of
        ' Report 191, both ends of each count block, both columns of the Annexure A pages.
        Dim pages = {("frmLearnerInformationn", {{3, 4, 11}, {12, 20, 12}, {8, 28, 13}}),
                     ("frmLearnerInformation2", {{3, 4, 21}, {12, 22, 22}}),
                     ("frmStudentEnrolment", {{3, 4, 31}, {12, 6, 32}}),
                     ("frmLearnerInformation3", New Integer(-1, 2) {}),
                     ("frmSNELearners", {{2, 4, 41}, {3, 19, 42}}),
                     ("frmAnnexure", {{2, 4, 51}, {5, 33, 52}}),
                     ("frmAnnexure2", {{2, 4, 53}, {5, 33, 54}}),
                     ("frmAnnexure3", {{2, 4, 55}, {5, 33, 56}}),
                     ("frmAnnexure4", {{2, 4, 57}, {2, 7, 58}})}
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdReport191N4.PerformClick()
                For Each p In pages
                    ' The name is checked before typing, so a change in the Next chain fails here
                    ' rather than writing to the wrong page.
                    Assert.Equal(p.Item1, OpenForm(Of Form)().Name)
                    For i As Integer = 0 To p.Item2.GetLength(0) - 1
                        TypeInto(Part(Of AxFPSpread.AxvaSpread)("grid"), p.Item2(i, 0), p.Item2(i, 1), p.Item2(i, 2).ToString())
                    Next
                    Part(Of Button)("cmdSave").PerformClick()
                    ' Annexure A page 4 is the last page, so no Next is pressed there.
                    If p.Item1 <> "frmAnnexure4" Then Part(Of Button)("cmdNext").PerformClick()
                Next
                ' Annexure A page 4 is opened again through page 3, then each page with Previous.
                Part(Of Button)("cmdPrevious").PerformClick()
                Part(Of Button)("cmdNext").PerformClick()
                For Each p In pages.Reverse()
                    Assert.Equal(p.Item1, OpenForm(Of Form)().Name)
                    For i As Integer = 0 To p.Item2.GetLength(0) - 1
                        Assert.Equal(p.Item2(i, 2).ToString(), GetSpreadCellValue(Part(Of AxFPSpread.AxvaSpread)("grid"), p.Item2(i, 0), p.Item2(i, 1)))
                    Next
                    ' The first page is the end of the walk back, so Previous stops there.
                    If p.Item1 <> "frmLearnerInformationn" Then Part(Of Button)("cmdPrevious").PerformClick()
                Next
                ' No message box may appear during the whole walk.
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub AgePageKeepsCountsAtTwoAges()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdAge.PerformClick()
                ' Row 4 is "<= 14" for NCV NS1 (type 3) gender 1; row 17 is 27 for Report 191 (type 5) gender 2.
                TypeInto(OpenForm(Of frmLearnerInformation3)().grid, 2, 4, "7")
                TypeInto(OpenForm(Of frmLearnerInformation3)().grid, 13, 17, "9")
                OpenForm(Of frmLearnerInformation3)().cmdSave.PerformClick()
                OpenForm(Of frmLearnerInformation3)().cmdNext.PerformClick()
                OpenForm(Of frmSNELearners)().cmdPrevious.PerformClick()
                Dim grid As AxFPSpread.AxvaSpread = OpenForm(Of frmLearnerInformation3)().grid
                ' Column 1 holds the row labels, checked here as ">2000" on row 4 and "1987" on
                ' row 17.
                Assert.Equal({"7", "9", ">2000", "1987"}, {GetSpreadCellValue(grid, 2, 4), GetSpreadCellValue(grid, 13, 17), GetSpreadCellValue(grid, 1, 4), GetSpreadCellValue(grid, 1, 17)})
                Dim stored As DataTable = ExecuteResultQuery("select Age, ProgrammeTypeCD, GenderCD, Quantity from tbl_StudentAgeEnrolment order by Age")
                ' Row 4 is stored as age 14 and row 17 as age 27.
                Assert.Equal({"14 3 1 7", "27 5 2 9"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
            End Sub)
    End Sub

    <Fact>
    Public Sub ShortCourseKeepsItsLevelAndFieldThroughSavesAndReloads()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdNSC.PerformClick()
                Dim grid2 As AxFPSpread.AxvaSpread = OpenForm(Of frmStudentEnrolment)().grid2
                TypeInto(grid2, 2, 3, "Welding skills")
                TypeInto(grid2, 3, 3, "Arc welding")
                ' Choose picks the shown text from a list cell, unlike TypeInto.
                Choose(grid2, 4, 3, "Level 03")
                Choose(grid2, 5, 3, "Engineering")
                TypeInto(grid2, 8, 3, "25")
                ' Saved, reopened, saved again as it was loaded, and reopened.
                For i As Integer = 1 To 2
                    OpenForm(Of frmStudentEnrolment)().cmdSave.PerformClick()
                    OpenForm(Of frmStudentEnrolment)().cmdNext.PerformClick()
                    OpenForm(Of frmLearnerInformation3)().cmdPrevious.PerformClick()
                Next
                grid2 = OpenForm(Of frmStudentEnrolment)().grid2
                ' After reloading, the level shows as "3" and the field as "5", column 1 is
                ' numbered 3.14.1, and row 4 stays empty, so the second save added no extra
                ' course.
                Assert.Equal({"3.14.1", "Welding skills", "Arc welding", "3", "5", "25", ""}, {1, 2, 3, 4, 5, 8}.Select(Function(c) GetSpreadCellValue(grid2, c, 3)).Concat({GetSpreadCellValue(grid2, 2, 4)}))
            End Sub)
    End Sub

    ''' <summary>
    ''' The printed page can't be read as text, so it is compared with the page's print before the
    ''' course got its name: after a save and a reload, the two differ in the course's line only.
    ''' </summary>
    <Fact>
    Public Sub PrintOfNscAndShortCoursesHoldsTheCourseName()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdNSC.PerformClick()
                Dim page = OpenForm(Of frmStudentEnrolment)()
                TypeInto(page.grid2, 2, 3, "Welding skills")
                Choose(page.grid2, 4, 3, "Level 03")
                Choose(page.grid2, 5, 3, "Engineering")
                TypeInto(page.grid2, 8, 3, "25")
                page.cmdPrintPage.PerformClick()
                Dim before As Bitmap = Printed("frmStudentEnrolment_result_1")
                ' The course name is typed only after the first print, so it is the only change
                ' between the two prints.
                TypeInto(page.grid2, 3, 3, "Arc welding")
                page.cmdSave.PerformClick()
                page.cmdNext.PerformClick()
                OpenForm(Of frmLearnerInformation3)().cmdPrevious.PerformClick()
                OpenForm(Of frmStudentEnrolment)().cmdPrintPage.PerformClick()
                Dim after As Bitmap = Printed("frmStudentEnrolment_result_1")
                Dim changed As List(Of Integer) = ChangedRows(before, after)
                Assert.NotEmpty(changed)
                ' All changed rows must lie within a span of under 17 rows, which keeps the
                ' difference to one printed line.
                Assert.True(changed.Max() - changed.Min() < 17, "only the course's line differs")
            End Sub)
    End Sub

    <Fact>
    Public Sub NscTotalsFollowTheTypedCountsOnScreenAndInThePrint()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdNSC.PerformClick()
                Dim page = OpenForm(Of frmStudentEnrolment)()
                page.cmdPrintPage.PerformClick()
                Dim before As Bitmap = Printed("frmStudentEnrolment_result_1")
                ' Grade 10: African male 5, White female 2, Other male 7.
                TypeInto(page.grid, 3, 4, "5")
                TypeInto(page.grid, 6, 4, "2")
                TypeInto(page.grid, 11, 4, "7")
                Dim totals = {({13, 4}), ({14, 4}), ({13, 5}), ({3, 7}), ({11, 7}), ({13, 7}), ({14, 7})}
                ' The Grade 10 row totals 5 + 7 = 12 in column 13 and 2 in column 14. The
                ' untouched row 5 shows 0, and the Total row at row 7 repeats 5, 7, 12 and 2.
                Assert.Equal({"12", "2", "0", "5", "7", "12", "2"}, totals.Select(Function(c) GetSpreadCellValue(page.grid, c(0), c(1))))
                page.cmdPrintPage.PerformClick()
                ' Only the Grade 10 line and the Total line differ from the first print.
                Dim changed As List(Of Integer) = ChangedRows(before, Printed("frmStudentEnrolment_result_1"))
                ' A changed row starts a new block when it is first or the previous entry is not
                ' one less; for rows {10, 11, 12, 40, 41} that gives 2 blocks.
                Assert.Equal(2, changed.Where(Function(y, i) i = 0 OrElse changed(i - 1) <> y - 1).Count())
            End Sub)
    End Sub

    <Fact>
    Public Sub AnnexureATotalOnPage4AddsPages1And4()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdAnnexure.PerformClick()
                TypeInto(OpenForm(Of frmAnnexure)().grid, 5, 10, "30")
                OpenForm(Of frmAnnexure)().cmdSave.PerformClick()
                OpenForm(Of frmAnnexure)().cmdNext.PerformClick()
                OpenForm(Of frmAnnexure2)().cmdNext.PerformClick()
                OpenForm(Of frmAnnexure3)().cmdNext.PerformClick()
                ' Before anything is typed on page 4, its total already carries the 30 saved on
                ' page 1.
                Assert.Equal("30", GetSpreadCellValue(OpenForm(Of frmAnnexure4)().grid, 5, 7))
                TypeInto(OpenForm(Of frmAnnexure4)().grid, 2, 6, "4")
                OpenForm(Of frmAnnexure4)().cmdSave.PerformClick()
                ' Saving page 4 recomputes the total as page 1's 30 plus page 4's 4.
                Assert.Equal("34", GetSpreadCellValue(OpenForm(Of frmAnnexure4)().grid, 5, 7))
            End Sub)
    End Sub

End Class
