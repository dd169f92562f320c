''' <summary>
''' Tests for the staff pages reached from the main menu: staff counts by category, a member's
''' details, qualifications and teaching hours, changing an ID and deleting a member. The tests
''' start from ChosenSite, seed rows with ExecuteNonResultQuery, type into Spread grids addressed
''' column first, then row, and press buttons. They then reopen the pages and compare cells, or
''' query the tables directly. StoredStaffMember writes the three rows a member is spread over,
''' linked by IDNumber. Answers to prompts, through Answer and AnswerInput, are queued before the
''' click that raises them.
''' </summary>
Public Class StaffTests

    ''' <summary>The staff list opened from the main menu, for a chosen site.</summary>
    Private Function StaffList() As frmSelectEducator
        Forms.frmMainMenu.Show()
        Forms.frmMainMenu.cmdPersonnel.PerformClick()
        Return OpenForm(Of frmSelectEducator)()
    End Function

    ''' <summary>
    ''' A staff member of the chosen site as the details page stores one, with qualification 1
    ''' ticked and 30 teaching hours in programme type 3.
    ''' </summary>
    Private Sub StoredStaffMember(ByVal id As String, ByVal surname As String)
        ' The personnel row is keyed by college, site and survey year. The qualification and hours
        ' rows below carry only college number, year and IDNumber, so they follow the member
        ' through the ID alone.
        ExecuteNonResultQuery("insert into tbl_Personnel(CollegeEmisnumber,CampusEMISNumber,Initials,Surname,IDNumber,CitizenStatusCD,SurveyYear) values (?,?,?,?,?,?,?)", gCollegeEMIS, gCampusEMIS, "AB", surname, id, 1, gYear)
        ' Qualification 1 shows on the first qualifications page as a tick at column 3, row 3.
        ExecuteNonResultQuery("insert into tbl_Lecturer_qualificationtypes(NatEMIS,datayear,IDNumber,qualificationCD) values (?,?,?,?)", gCollegeEMIS, gYear, id, 1)
        ' These 30 hours of programme type 3 show on the second qualifications page at column 4,
        ' row 27.
        ExecuteNonResultQuery("insert into tbl_Lectur_Hours(NatEMIS,DataYear,IDNumber,ProgrammeTypeCD,TeachingHours) values (?,?,?,?,?)", gCollegeEMIS, gYear, id, 3, 30)
    End Sub

    ''' <summary>
    ''' The Spread control's BackColor reports the cell selected by Col and Row, so both must be set
    ''' before reading it; the grid's current cell is left moved.
    ''' </summary>
    Private Function BackColorAt(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer) As Color
        grid.Col = col
        grid.Row = row
        Return grid.BackColor
    End Function

    <Fact>
    Public Sub StaffNumbersComeBackAfterReopening()
        InProgram(
            Sub()
                ChosenSite()
                ' A count of an earlier survey year is neither shown nor removed by this year's save.
                ExecuteNonResultQuery("insert into tbl_NumberStaff (CollegeEMISNumber, CampusEMISNumber, EmploymentCD, DurationCD, AppointmentNatureCD, StaffCategoryCD, GenderCD, Quantity, SurveyYear) values (?,?,?,?,?,?,?,?,?)", gCollegeEMIS, gCampusEMIS, 0, 1, 1, 1, 1, 99, gYear - 1)
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdStaff.PerformClick()
                Dim page As frmStaffInformation = OpenForm(Of frmStaffInformation)()
                ' Cell 4,5 starts empty, so the count of the earlier year is not loaded into this
                ' page.
                Assert.Equal("", GetSpreadCellValue(page.gridStaffInfo, 4, 5))
                TypeInto(page.gridStaffInfo, 4, 5, "12")
                TypeInto(page.gridStaffInfo, 7, 10, "3")
                page.cmdSave.PerformClick()
                ' The older row still holds 99 after this year's counts are saved.
                Assert.Equal(99, CInt(ExecuteResultQuery("select Quantity from tbl_NumberStaff where SurveyYear <> ?", gYear).Rows(0)(0)))
                page.cmdMainMenu.PerformClick()
                OpenForm(Of frmMainMenu)().cmdStaff.PerformClick()
                page = OpenForm(Of frmStaffInformation)()
                ' Both typed counts come back after the page is closed and reopened through the
                ' main menu.
                Assert.Equal({"12", "3"}, {GetSpreadCellValue(page.gridStaffInfo, 4, 5), GetSpreadCellValue(page.gridStaffInfo, 7, 10)})
                ' (7,10) is labelled staff category 3, gender 2, duration 2, appointment nature 2.
                Dim stored As DataRow = ExecuteResultQuery("select * from tbl_NumberStaff where Quantity = 3").Rows(0)
                Assert.Equal({3, 2, 2, 2}, {"StaffCategoryCD", "GenderCD", "DurationCD", "AppointmentNatureCD"}.Select(Function(c) CInt(stored(c))))
            End Sub)
    End Sub

    <Fact>
    Public Sub StaffNumberThatIsNotWholeIsNotStored()
        InProgram(
            Sub()
                ChosenSite()
                Forms.frmMainMenu.Show()
                Forms.frmMainMenu.cmdStaff.PerformClick()
                Dim page As frmStaffInformation = OpenForm(Of frmStaffInformation)()
                ' A count of 3.5 makes the save store no row at all, not even a rounded one.
                TypeInto(page.gridStaffInfo, 5, 6, "3.5")
                page.cmdSave.PerformClick()
                Assert.Equal(0, ExecuteResultQuery("select * from tbl_NumberStaff").Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub NewStaffMembersDetailsComeBackAfterReopening()
        InProgram(
            Sub()
                ChosenSite()
                ' Another college's staff member at a site of the same number is not on this list.
                ExecuteNonResultQuery("insert into tbl_Personnel(CollegeEmisnumber,CampusEMISNumber,Initials,Surname,IDNumber,SurveyYear) values (?,?,?,?,?,?)", 200, gCampusEMIS, "CD", "Other", "6001015009081", gYear)
                ' The input box that asks for the new member's ID is answered in advance with this
                ' value.
                AnswerInput("7501015009087")
                StaffList().cmdAddNew.PerformClick()
                ' Through Lecturer Qualifications and back, the details page is a new one.
                OpenForm(Of frmEducatorData)().cmdQualifications.PerformClick()
                OpenForm(Of frmQualifications1)().cmdPrevious.PerformClick()
                Dim page As frmEducatorData = OpenForm(Of frmEducatorData)()
                ' Each entry pairs a column and row with the text typed there; the same list is
                ' used to check the reloaded page.
                Dim cells = {({12, 3}, "2"), ({2, 5}, "Dr"), ({5, 5}, "AB"), ({7, 5}, "Mokoena"), ({12, 6}, "2"), ({12, 7}, "1"), ({11, 10}, "Lesotho"), ({12, 11}, "1"), ({12, 12}, "3"), ({3, 13}, "Partial hearing"), ({12, 14}, "1"), ({9, 15}, "SACE")}
                For Each c In cells
                    TypeInto(page.grid, c.Item1(0), c.Item1(1), c.Item2)
                Next
                page.cmdSave.PerformClick()
                page.cmdStaffList.PerformClick()
                Dim list As frmSelectEducator = OpenForm(Of frmSelectEducator)()
                ' Column 1 joins initials and surname with two spaces and column 2 holds the ID.
                ' The count is 1 because college 200's member is left out, even though it has the
                ' same site number.
                Assert.Equal({"AB  Mokoena", "7501015009087", "1"}, {1, 2}.Select(Function(c) GetSpreadCellValue(list.gridEducator, c, 1)).Concat({list.txtNumber.Text}))
                ClickCell(list.gridEducator, 1, 1)
                list.cmdEdit.PerformClick()
                page = OpenForm(Of frmEducatorData)()
                ' Every typed value comes back in its own cell after the save and the round trip
                ' through the list.
                Assert.Equal(cells.Select(Function(c) c.Item2), cells.Select(Function(c) GetSpreadCellValue(page.grid, c.Item1(0), c.Item1(1))))
                ' No message was shown at any step, including the trip through the qualifications
                ' page.
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub StaffMemberWithoutSurnameIsRefused()
        InProgram(
            Sub()
                ChosenSite()
                AnswerInput("7501015009087")
                StaffList().cmdAddNew.PerformClick()
                Dim page As frmEducatorData = OpenForm(Of frmEducatorData)()
                TypeInto(page.grid, 5, 5, "AB")
                TypeInto(page.grid, 12, 7, "1")
                ' With initials but no surname, the save is refused with one message, stores no
                ' personnel row and leaves the button yellow.
                page.cmdSave.PerformClick()
                Assert.Equal({"You must enter the Surname and the Initials of the educator before you can save."}, Messages)
                Assert.Equal(0, ExecuteResultQuery("select * from tbl_Personnel").Rows.Count)
                Assert.Equal(Color.Yellow, page.cmdSave.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub DateOfBirthSurvivesSaveAndReload()
        InProgram(
            Sub()
                ChosenSite()
                AnswerInput("7503055009087")
                StaffList().cmdAddNew.PerformClick()
                Dim page As frmEducatorData = OpenForm(Of frmEducatorData)()
                TypeInto(page.grid, 5, 5, "AB")
                TypeInto(page.grid, 7, 5, "Mokoena")
                TypeInto(page.grid, 12, 7, "1")
                ' The typed 05/03/75 is stored in Age as the whole number 3051975: its first two
                ' pairs swap places, the year widens to 1975 and the integer drops the leading
                ' zero. The page shows it back as 03051975.
                TypeInto(page.grid, 3, 11, "05/03/75")
                page.cmdSave.PerformClick()
                Assert.Equal(3051975, CInt(ExecuteResultQuery("select Age from tbl_Personnel").Rows(0)(0)))
                page.cmdStaffList.PerformClick()
                ClickCell(OpenForm(Of frmSelectEducator)().gridEducator, 1, 1)
                OpenForm(Of frmSelectEducator)().cmdEdit.PerformClick()
                Assert.Equal("03051975", GetSpreadCellValue(OpenForm(Of frmEducatorData)().grid, 3, 11))
            End Sub)
    End Sub

    <Fact>
    Public Sub QualificationsAndHoursComeBackAfterReopening()
        InProgram(
            Sub()
                ChosenSite()
                StoredStaffMember("7501015009087", "Mokoena")
                Dim list As frmSelectEducator = StaffList()
                ClickCell(list.gridEducator, 1, 1)
                list.cmdQualifications.PerformClick()
                Dim q1 As frmQualifications1 = OpenForm(Of frmQualifications1)()
                ' Column 3, row 3 holds the stored qualification 1, so this click clears it; row
                ' 35 gets a new tick.
                ClickCell(q1.gridQual, 3, 3)
                ClickCell(q1.gridQual, 3, 35)
                ' Before the save, the yellow button marks the unstored changes.
                Assert.Equal(Color.Yellow, q1.cmdSave.BackColor)
                q1.cmdSave.PerformClick()
                ' The description turns white when its stored tick is taken off, yellow when the tick is stored.
                Assert.Equal({Color.White, Color.Yellow}, {3, 35}.Select(Function(r) BackColorAt(q1.gridQual, 2, r)))
                q1.cmdNext.PerformClick()
                Dim q2 As frmQualifications2 = OpenForm(Of frmQualifications2)()
                ' On the second page, 9,9 is a tick, while rows 28 and 31 take hour counts.
                ClickCell(q2.gridQual, 9, 9)
                TypeInto(q2.gridQual, 4, 28, "20")
                ' Not a whole number: not stored, as the page reads it.
                TypeInto(q2.gridQual, 6, 28, "2.5")
                TypeInto(q2.gridQual, 8, 31, "4")
                q2.cmdSave.PerformClick()
                q2.cmdStaffList.PerformClick()
                list = OpenForm(Of frmSelectEducator)()
                ClickCell(list.gridEducator, 1, 1)
                list.cmdQualifications.PerformClick()
                q1 = OpenForm(Of frmQualifications1)()
                ' After reopening through the list, the cleared tick reads 0 and the new one reads
                ' 1.
                Assert.Equal({"0", "1"}, {3, 35}.Select(Function(r) GetSpreadCellValue(q1.gridQual, 3, r)))
                q1.cmdNext.PerformClick()
                q2 = OpenForm(Of frmQualifications2)()
                Assert.Equal("1", GetSpreadCellValue(q2.gridQual, 9, 9))
                ' A count that is not whole does not stop the others: 20 and 4 were stored by the
                ' same save.
                Assert.Equal({"20", "", "4"}, {({4, 28}), ({6, 28}), ({8, 31})}.Select(Function(c) GetSpreadCellValue(q2.gridQual, c(0), c(1))))
            End Sub)
    End Sub

    <Fact>
    Public Sub RenamedIdKeepsTheStaffMembersDetails()
        InProgram(
            Sub()
                ChosenSite()
                StoredStaffMember("111", "Mokoena")
                Dim list As frmSelectEducator = StaffList()
                ClickCell(list.gridEducator, 1, 1)
                AnswerInput("222")
                ' The new ID comes from the input answer queued just above, and column 2 of the
                ' list shows it at once.
                list.cmdUpdateID.PerformClick()
                Assert.Equal("222", GetSpreadCellValue(list.gridEducator, 2, 1))
                ClickCell(list.gridEducator, 1, 1)
                list.cmdEdit.PerformClick()
                ' The surname here, the tick at 3,3 and the 30 hours at 4,27 all load under 222,
                ' so the rename reached the personnel, qualification and hours rows.
                Assert.Equal("Mokoena", GetSpreadCellValue(OpenForm(Of frmEducatorData)().grid, 7, 5))
                OpenForm(Of frmEducatorData)().cmdQualifications.PerformClick()
                Assert.Equal("1", GetSpreadCellValue(OpenForm(Of frmQualifications1)().gridQual, 3, 3))
                OpenForm(Of frmQualifications1)().cmdNext.PerformClick()
                Assert.Equal("30", GetSpreadCellValue(OpenForm(Of frmQualifications2)().gridQual, 4, 27))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeletedStaffMemberLeavesTheList()
        InProgram(
            Sub()
                ChosenSite()
                StoredStaffMember("111", "Mokoena")
                StoredStaffMember("222", "Naidoo")
                Dim list As frmSelectEducator = StaffList()
                ClickCell(list.gridEducator, 1, 1)
                ' Two Yes answers are queued for the confirmations the delete asks for.
                Answer(DialogResult.Yes, DialogResult.Yes)
                list.cmdDelete.PerformClick()
                ' Both the grid's MaxRows and the count box drop to 1.
                Assert.Equal({1, 1}, {list.gridEducator.MaxRows, CInt(list.txtNumber.Text)})
                Assert.Equal("AB  Naidoo", GetSpreadCellValue(list.gridEducator, 1, 1))
                For Each table As String In {"tbl_Lecturer_qualificationtypes", "tbl_Lectur_Hours"}
                    ' Only Naidoo's ID 222 remains in the qualification and hours tables, so the
                    ' delete removed the member's rows there too.
                    Assert.Equal({"222"}, ExecuteResultQuery("select IDNumber from " & table).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
                Next
            End Sub)
    End Sub
End Class
