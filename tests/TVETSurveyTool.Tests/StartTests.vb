''' <summary>
''' Tests for the start-up path, from the database choice to the site menu: creating a database,
''' opening a listed file or a wrong one, and choosing or adding a college, plus three ways the
''' program ends. The tests build databases with SurveyDatabase under DatabasePath and drive
''' frmSelectDatabase, frmDatabase, frmSelectCollege and frmAddCollege through their controls. They
''' judge the outcome by the site menu's title, the global values, database rows, the Messages list
''' and which forms remain visible. OpenForm returns Nothing for a form that is not open, which lets
''' the tests show that a page was closed or never reached.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub NewDatabaseReachesSiteListWithTheCollege()
        InProgram(
            Sub()
                Forms.frmSelectDatabase.Show()
                Forms.frmSelectDatabase.chkNew.Checked = True
                ' With chkNew ticked, Continue leads to frmDatabase, where the new file is named.
                Forms.frmSelectDatabase.cmdContinue.PerformClick()
                Forms.frmDatabase.txtName.Text = "Survey A"
                Forms.frmDatabase.cmdCreate.PerformClick()
                ' The typed name gets the .mdb ending and the file lands in DatabasePath.
                Assert.True(IO.File.Exists(DatabasePath & "\Survey A.mdb"))
                Assert.Equal(0, OpenForm(Of frmSelectCollege)().lstColleges.Items.Count)
                ' The handler is registered before the click that opens frmAddCollege, so it fills
                ' in and submits the dialog as soon as it appears.
                WhenShown(Of frmAddCollege)(
                    Sub(dialog)
                        dialog.txtCollegeEMIS.Text = "4711"
                        dialog.txtCollegeName.Text = "Karoo College"
                        dialog.cmdContinue.PerformClick()
                    End Sub)
                OpenForm(Of frmSelectCollege)().cmdAddCollege.PerformClick()
                ' Adding the college leads straight to the site menu, whose title carries both the
                ' name and the EMIS number, and closes the college list.
                Assert.Contains("Karoo College", OpenForm(Of frmSiteMenu)().Text)
                Assert.Null(OpenForm(Of frmSelectCollege)())
                Assert.Contains("4711", OpenForm(Of frmSiteMenu)().Text)
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub NewDatabaseNameMustBeGivenAndNew()
        InProgram(
            Sub()
                SurveyDatabase("Taken", 1, "Any College")
                Forms.frmDatabase.Show()
                ' The first create has an empty name; the second names a database that already
                ' exists.
                Forms.frmDatabase.cmdCreate.PerformClick()
                Forms.frmDatabase.txtName.Text = "Taken"
                Forms.frmDatabase.cmdCreate.PerformClick()
                Assert.Equal({"Please enter a name for the new database.", "A database with this name already exists. Please enter another name."}, Messages)
                ' Neither refused attempt wrote a file or opened a database.
                Assert.Equal({"Taken.mdb"}, IO.Directory.GetFiles(DatabasePath).Select(Function(f) IO.Path.GetFileName(f)))
                Assert.Equal("", CurrentDatabase)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChosenCollegeOpensSiteListAndIsFoundAtTheNextStart()
        InProgram(
            Sub()
                Dim path As String = SurveyDatabase("Listed", 1, "Other College")
                CurrentDatabase = path
                ExecuteNonResultQuery("insert into lst_colleges(CollegeEmisNumber, Collegename)VALUES(?, ?)", 900, "Boland College")
                ' The table is emptied so that the row checked below can only come from the choice
                ' made here.
                ExecuteNonResultQuery("delete from tbl_GeneralCollegeInformation")
                Forms.frmSelectCollege.Show()
                Forms.frmSelectCollege.lstColleges.SelectedIndex = 0
                Forms.frmSelectCollege.cmdContinue.PerformClick()
                Assert.Contains("Boland College", OpenForm(Of frmSiteMenu)().Text)
                ' Choosing writes the college's own row, with campus number 0, carrying the number
                ' 900.
                Dim college As DataTable = ExecuteResultQuery("SELECT * FROM tbl_GeneralCollegeInformation WHERE [campusnumber] = 0")
                Assert.Equal(900, CInt(college.Rows(0)("CollegeEmisNumber")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ExistingDatabaseIsListedAndOpensTheSiteList()
        InProgram(
            Sub()
                SurveyDatabase("Survey B", 5150, "Highveld College")
                Forms.frmSelectDatabase.Show()
                ' The list shows database names without the .mdb ending.
                Assert.Equal({"Survey B"}, Forms.frmSelectDatabase.lstFiles.Items.Cast(Of String)())
                Forms.frmSelectDatabase.chkExisting.Checked = True
                Forms.frmSelectDatabase.lstFiles.SelectedIndex = 0
                Forms.frmSelectDatabase.cmdContinue.PerformClick()
                Assert.Contains("Highveld College", OpenForm(Of frmSiteMenu)().Text)
                ' Opening the file loads gCollegeEMIS from it, and the database choice is hidden.
                Assert.Equal(5150, gCollegeEMIS)
                Assert.False(Forms.frmSelectDatabase.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub WrongDatabaseIsRefusedAndAGoodChoiceAfterItOpens()
        InProgram(
            Sub()
                SurveyDatabase("Survey C", 77, "Lowveld College")
                Dim notes As String = DatabasePath & "\notes.txt"
                IO.File.WriteAllText(notes, "not a survey database")
                Forms.frmSelectDatabase.Show()
                ' chkNetwork takes a typed path, here pointing to a text file that is not a survey
                ' database.
                Forms.frmSelectDatabase.chkNetwork.Checked = True
                Forms.frmSelectDatabase.txtPath.Text = notes
                Forms.frmSelectDatabase.cmdContinue.PerformClick()
                Assert.Contains("not the correct", Messages.Last())
                ' The refusal leaves the program on the database choice, and the same form then
                ' opens a listed database normally.
                Assert.Null(OpenForm(Of frmSiteMenu)())
                Forms.frmSelectDatabase.chkExisting.Checked = True
                Forms.frmSelectDatabase.lstFiles.SelectedIndex = 0
                Forms.frmSelectDatabase.cmdContinue.PerformClick()
                Assert.Contains("Lowveld College", OpenForm(Of frmSiteMenu)().Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddCollegeClosedAfterADuplicateLeadsBackToTheList()
        InProgram(
            Sub()
                CurrentDatabase = SurveyDatabase("Survey", 4711, "Karoo College")
                Forms.frmSelectCollege.Show()
                WhenShown(Of frmAddCollege)(
                    Sub(dialog)
                        dialog.txtCollegeEMIS.Text = "4711"
                        dialog.txtCollegeName.Text = "Karoo Skills"
                        ' The EMIS number 4711 already belongs to Karoo College, so Continue is
                        ' refused with a message, and the dialog is then closed by hand.
                        dialog.cmdContinue.PerformClick()
                        dialog.Close()
                    End Sub)
                Forms.frmSelectCollege.cmdAddCollege.PerformClick()
                ' Once the dialog closes, the college list asks for a choice, and picking the
                ' first entry still opens the site menu.
                Assert.Contains("Please select your college from the list", Messages.Single())
                Forms.frmSelectCollege.lstColleges.SelectedIndex = 0
                Forms.frmSelectCollege.cmdContinue.PerformClick()
                Assert.Contains("Karoo College", OpenForm(Of frmSiteMenu)().Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CollegeWithAnEmptyFieldIsRefused()
        InProgram(
            Sub()
                CurrentDatabase = SurveyDatabase("Survey D", 1, "First College")
                Forms.frmAddCollege.Show()
                Forms.frmAddCollege.txtCollegeEMIS.Text = "321"
                Forms.frmAddCollege.cmdContinue.PerformClick()
                ' Without a name, the dialog stays open and lst_colleges keeps just the one row
                ' that SurveyDatabase wrote.
                Assert.Contains("You must enter both", Messages.Single())
                Assert.True(Forms.frmAddCollege.Visible)
                Assert.Equal(1, ExecuteResultQuery("select * from lst_colleges").Rows.Count)
            End Sub)
    End Sub
    <Fact>
    Public Sub ExitEndsTheProgram()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmSelectDatabase.Hide()
                Forms.frmMainMenu.Show()
                ' Yes is queued for the exit question, which is the only message shown.
                Answer(DialogResult.Yes)
                Forms.frmMainMenu.cmdExit.PerformClick()
                Assert.Equal("Are you sure you want to exit the program?", Messages.Single())
                Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible))
            End Sub)
    End Sub

    <Fact>
    Public Sub FailedQueryIsLoggedShownAndEndsTheProgram()
        InProgram(
            Sub()
                ChosenSite()
                ' Dropping the table makes the SNE page's query fail.
                ExecuteNonResultQuery("drop table tbl_SNEstudentEnrolment")
                ' The program's own way with an error no code catches, as on a user's run.
                Application.SetUnhandledExceptionMode(UnhandledExceptionMode.Automatic)
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdSNE.PerformClick()
                ' The failing query is logged with college 100 and site 7 filled in; then a single
                ' error message is shown and no form stays visible.
                Assert.Contains("Error Executing: ""Select * from tbl_SNEstudentEnrolment where collegeemisnumber = 100 and campusemisnumber = 7", IO.File.ReadAllText(Application.StartupPath & "\Log\Error.txt"))
                Assert.Equal("An ERROR has occured. Please check the log file for details.", Messages.Single())
                Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible))
            End Sub)
    End Sub

    <Fact>
    Public Sub PageClosedByItsCloseBoxEndsTheProgram()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdGeneralInformation.PerformClick()
                ' The close box sends the window WM_CLOSE.
                Dim page As frmGeneralInformation = OpenForm(Of frmGeneralInformation)()
                Raise(page, "WndProc", Message.Create(page.Handle, &H10, IntPtr.Zero, IntPtr.Zero))
                ' Closing through the close box asks nothing, unlike the exit button, yet it still
                ' leaves no form visible.
                Assert.Empty(Messages)
                Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible))
            End Sub)
    End Sub
End Class
