Public Class SiteTests

    <Fact>
    Public Sub SitesAreSavedWithTheirProvincesAndShownAgain()
        InProgram(
            Sub()
                CurrentDatabase = SurveyDatabase("Survey", 100, "Test College")
                gCollegeEMIS = 100
                gCollegeName = "Test College"
                Forms.frmSiteMenu.Show()
                Dim sites = Forms.frmSiteMenu.gridSites
                TypeInto(sites, 2, 4, "12")
                TypeInto(sites, 3, 4, "Town Campus")
                Choose(sites, 4, 4, "NW")
                TypeInto(sites, 2, 5, "3")
                TypeInto(sites, 3, 5, "Bay Campus")
                Choose(sites, 4, 5, "EC")
                Forms.frmSiteMenu.cmdSave.PerformClick()
                ClickCell(sites, 3, 5)
                Forms.frmSiteMenu.cmdSites.PerformClick()
                Assert.Equal({12, "Town Campus"}, {CObj(gCampusEMIS), gCampusName})
                OpenForm(Of frmMainMenu)().cmdSites.PerformClick()
                sites = OpenForm(Of frmSiteMenu)().gridSites
                Assert.Equal({"1", "3", "Bay Campus", "0"}, {1, 2, 3, 4}.Select(Function(c) GetSpreadCellValue(sites, c, 4)))
                Assert.Equal({"2", "12", "Town Campus", "7"}, {1, 2, 3, 4}.Select(Function(c) GetSpreadCellValue(sites, c, 5)))

                TypeInto(sites, 2, 6, "5")
                TypeInto(sites, 3, 6, "Hill Campus")
                OpenForm(Of frmSiteMenu)().cmdSave.PerformClick()
                Assert.Contains("without a province", Messages.Single())
                Assert.Equal(2, ExecuteResultQuery("select * from tbl_GeneralCollegeInformation where campusnumber <> 0").Rows.Count)
            End Sub)
    End Sub
End Class
