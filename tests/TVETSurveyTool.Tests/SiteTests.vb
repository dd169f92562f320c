''' <summary>
''' Tests for the site list, the general information page and the printed site list, run through the
''' program's own forms inside InProgram. The tests build their starting state with SurveyDatabase
''' or ChosenSite, type into and click Spread grid cells addressed column first, then row, and press
''' buttons with PerformClick. They check results three ways: in the grid after reopening a page, in
''' the database tables through ExecuteResultQuery, and in the Messages list of what the program
''' showed. Saves are checked both for what they store and for what they refuse.
''' </summary>
Public Class SiteTests

    <Fact>
    Public Sub SitesAreSavedWithTheirProvincesAndShownAgain()
        InProgram(
            Sub()
                ' The test creates and opens its own database for college 100, and sets
                ' gCollegeEMIS and gCollegeName by hand to match it.
                CurrentDatabase = SurveyDatabase("Survey", 100, "Test College")
                gCollegeEMIS = 100
                gCollegeName = "Test College"
                Forms.frmSiteMenu.Show()
                Dim sites = Forms.frmSiteMenu.gridSites
                ' Rows 4 and 5 are the first two site rows; columns 2, 3 and 4 take the site
                ' number, name and province.
                TypeInto(sites, 2, 4, "12")
                TypeInto(sites, 3, 4, "Town Campus")
                Choose(sites, 4, 4, "NW")
                TypeInto(sites, 2, 5, "3")
                TypeInto(sites, 3, 5, "Bay Campus")
                Choose(sites, 4, 5, "EC")
                Forms.frmSiteMenu.cmdSave.PerformClick()
                ' Saving reorders the grid: Bay Campus (3) moves to row 4 and Town Campus (12) to
                ' row 5, so clicking row 5 chooses site 12, as the assertion below shows.
                ClickCell(sites, 3, 5)
                Forms.frmSiteMenu.cmdSites.PerformClick()
                Assert.Equal({12, "Town Campus"}, {CObj(gCampusEMIS), gCampusName})
                OpenForm(Of frmMainMenu)().cmdSites.PerformClick()
                sites = OpenForm(Of frmSiteMenu)().gridSites
                ' After reopening, column 1 numbers the rows and column 4 shows a number, not the
                ' typed code: the site chosen as EC reads 0 and the one chosen as NW reads 7.
                Assert.Equal({"1", "3", "Bay Campus", "0"}, {1, 2, 3, 4}.Select(Function(c) GetSpreadCellValue(sites, c, 4)))
                Assert.Equal({"2", "12", "Town Campus", "7"}, {1, 2, 3, 4}.Select(Function(c) GetSpreadCellValue(sites, c, 5)))

                TypeInto(sites, 2, 6, "5")
                TypeInto(sites, 3, 6, "Hill Campus")
                OpenForm(Of frmSiteMenu)().cmdSave.PerformClick()
                ' Messages.Single also shows that the first save displayed nothing.
                Assert.Contains("without a province", Messages.Single())
                ' A missing province refuses the whole save, so only the two earlier sites are
                ' stored; the row with campus number 0 is the college's own row and is not
                ' counted.
                Assert.Equal(2, ExecuteResultQuery("select * from tbl_GeneralCollegeInformation where campusnumber <> 0").Rows.Count)
                ' The save button stays yellow while changes are unstored.
                Assert.Equal(Color.Yellow, OpenForm(Of frmSiteMenu)().cmdSave.BackColor)

                ' A site stored in an earlier survey year takes its new name too.
                ExecuteNonResultQuery("update tbl_GeneralCollegeInformation set SurveyYear = ? where campusnumber = 3", gYear - 1)
                TypeInto(sites, 3, 4, "Bay View Campus")
                ' Row 6 gets a province here so that this save goes through; otherwise the rename
                ' would be refused along with it.
                Choose(sites, 4, 6, "FS")
                OpenForm(Of frmSiteMenu)().cmdSave.PerformClick()
                Assert.Equal("Bay View Campus", ExecuteResultQuery("select CampusName from tbl_GeneralCollegeInformation where campusnumber = 3").Rows(0)(0))
            End Sub)
    End Sub
    <Fact>
    Public Sub RemovedSiteLeavesTheListAndTheDatabase()
        InProgram(
            Sub()
                ' ChosenSite leaves college 100 with site 7, Main Campus, chosen, as the
                ' assertions below expect; site 8 is added next to it, with one row in each of
                ' five site tables.
                ChosenSite()
                ExecuteNonResultQuery("insert into tbl_GeneralCollegeInformation (COllegename, CollegeEmisNumber, CampusName, Province, campusnumber, surveyyear, ProvinceCD) values (?, ?, ?, ?, ?, ?, ?)", "Test College", 100, "Annex", "WC", 8, gYear, 1)
                Dim siteTables = {"tbl_NumberStaff", "tbl_AnnexureA", "tbl_QualificationEnrolment", "tbl_ShortCourses", "tbl_StudentEnrolmentInternational"}
                For Each table As String In siteTables
                    ExecuteNonResultQuery("insert into " & table & " (CollegeEmisNumber, CampusEmisNumber) values (?, ?)", 100, 8)
                Next
                Forms.frmSiteMenu.Show()
                Forms.frmSiteMenu.txtRow.Text = "1"
                ' The Yes is queued before the click so that the removal's confirmation is
                ' answered.
                Answer(DialogResult.Yes)
                ' Row 1 is Annex. It lists ahead of Main Campus even though its number 8 is
                ' higher, so this list is not ordered by site number.
                Forms.frmSiteMenu.cmdRemove.PerformClick()
                ' Row 4 is now Main Campus, renumbered 1, and row 5's name is empty, so one site
                ' is left.
                Assert.Equal({"1", "7", "Main Campus", ""}, {1, 2, 3, 4}.Select(Function(c) GetSpreadCellValue(Forms.frmSiteMenu.gridSites, c, 4)).Take(3).Concat({GetSpreadCellValue(Forms.frmSiteMenu.gridSites, 3, 5)}))
                Assert.Equal(0, ExecuteResultQuery("select * from tbl_GeneralCollegeInformation where campusnumber = 8").Rows.Count)
                ' Removal clears site 8's rows from all five tables, not just from the site list.
                Assert.All(siteTables, Sub(table) Assert.Equal(0, ExecuteResultQuery("select * from " & table).Rows.Count))
            End Sub)
    End Sub

    <Fact>
    Public Sub GeneralInformationIsSavedAndShownAgain()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdGeneralInformation.PerformClick()
                Dim page = OpenForm(Of frmGeneralInformation)()
                ' Cells 8,17 and 8,18 take the street number and street; both come back from the
                ' one Physical_Street field, as the street-only case at the end shows.
                TypeInto(page.grid, 8, 17, "12")
                TypeInto(page.grid, 8, 18, "Main Road")
                TypeInto(page.grid, 8, 19, "Beaufort West")
                TypeInto(page.grid, 5, 26, "J Botha")
                TypeInto(page.grid, 15, 30, "3")
                ' The longitude carries a letter and the latitude is below -35, so the next two
                ' saves each fail.
                TypeInto(page.grid, 6, 41, "22.58 E")
                TypeInto(page.grid, 6, 42, "-40")
                ClickCell(page.grid, 5, 7)
                ClickCell(page.grid, 11, 5)
                ClickCell(page.grid, 3, 35)
                ClickCell(page.grid, 11, 36)
                Choose(page.grid, 9, 43, "E&T Provider")
                page.cmdSave.PerformClick()
                TypeInto(page.grid, 6, 41, "22.58")
                page.cmdSave.PerformClick()
                ' There are exactly two messages over two saves. Each save stops at its first
                ' failing check, longitude before latitude, and neither stored anything, not even
                ' the choice in 9,43.
                Assert.Equal({"Longitude value must be between 16 and 33.", "Latitude value must be between -35 and -22."}, Messages)
                Assert.Equal(0, ExecuteResultQuery("select * from tbl_SETAAccreditation").Rows.Count)

                TypeInto(page.grid, 6, 42, "-32.35")
                page.cmdSave.PerformClick()
                page.cmdMainMenu.PerformClick()
                OpenForm(Of frmMainMenu)().cmdGeneralInformation.PerformClick()
                page = OpenForm(Of frmGeneralInformation)()
                Dim cells = {"8,17", "8,18", "5,26", "15,30", "6,42", "5,7", "11,5", "3,35", "11,36", "5,35", "9,43"}
                ' The ticked cells read 1, the untouched 5,35 reads 0, and the choice in 9,43
                ' comes back as 1.
                Assert.Equal({"12", "Main Road", "J Botha", "3", "-32.35", "0", "1", "1", "1", "0", "1"},
                             cells.Select(Function(c) GetSpreadCellValue(page.grid, CInt(c.Split(","c)(0)), CInt(c.Split(","c)(1)))))
                ' The valid save added no message.
                Assert.Equal(2, Messages.Count)

                ' A street stored without a number comes back whole as the street.
                ExecuteNonResultQuery("update tbl_GeneralCollegeInformation set Physical_Street = ?", "Main")
                page.cmdMainMenu.PerformClick()
                OpenForm(Of frmMainMenu)().cmdGeneralInformation.PerformClick()
                page = OpenForm(Of frmGeneralInformation)()
                Assert.Equal({"", "Main"}, {GetSpreadCellValue(page.grid, 8, 17), GetSpreadCellValue(page.grid, 8, 18)})
            End Sub)
    End Sub

    <Fact>
    Public Sub PrintedPageCarriesTheCollegeHeader()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmSiteMenu.Show()
                Forms.frmSiteMenu.cmdPrintPage.PerformClick()
                ' Printed gives the image of the grid's first printed page; ChangedRows, judging
                ' by the checks below, lists the pixel rows where two images differ.
                Dim first As Bitmap = Printed("frmSiteMenu_gridSites_1")
                gCollegeName = "Other College"
                Forms.frmSiteMenu.cmdPrintPage.PerformClick()
                Dim second As Bitmap = Printed("frmSiteMenu_gridSites_1")
                Dim changed As List(Of Integer) = ChangedRows(first, second)
                Assert.NotEmpty(changed)
                ' Changing gCollegeName alone alters only pixel rows above 60, where the header
                ' line is drawn.
                Assert.True(changed.Max() < 60, "only the header line differs")
                ' Range(60, 100) covers y 60 to 159. Some pixel a quarter of the way across is
                ' darker than brightness 0.9, so the sheet is drawn below the header rather than
                ' left blank.
                Assert.True(Enumerable.Range(60, 100).Any(Function(y) first.GetPixel(first.Width \ 4, y).GetBrightness() < 0.9), "the sheet is drawn below it")
            End Sub)
    End Sub
End Class
