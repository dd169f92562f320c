''' <summary>
''' Edits and saves one campus's general information survey page, held in a spreadsheet control
''' whose fixed cell positions act as the form's fields. On load, the campus record is read from
''' tbl_GeneralCollegeInformation and its accreditations from tbl_SETAAccreditation, and each value
''' is written into its cell. Saving reads the same cells back, checks a few required ones, updates
''' the record and then rewrites the accreditation rows. Province and SETA choices are tick cells
''' that map to numeric codes in both directions. The Save button's yellow colour is the
''' unsaved-changes flag shared by editing, saving and navigation.
''' </summary>
Public Class frmGeneralInformation

    Private _provinceCD As Integer = 0

    ''' <summary>
    ''' Scans the nine province tick cells (rows 5 to 7, columns 5, 11 and 15) row by row and left
    ''' to right, stopping at the first cell holding "1", then maps that cell to a code. For
    ''' example, a tick at row 6, column 11 stops the loop with row = 6 and col = 11, giving "9".
    ''' When nothing is ticked, the loop ends with col left at 15 and row at 8, so the Else branch
    ''' returns "10". This mapping must stay the inverse of SetProvince.
    ''' </summary>
    Private Function GetProvinceCD() As String
        'returns the code for the province
        Dim province As String = ""
        Dim col As Integer
        Dim row As Integer
        For row = 5 To 7
            col = 5
            grid.Row = row
            grid.Col = col
            If grid.Value.ToString = "1" Then
                Exit For
            End If
            col = 11
            grid.Row = row
            grid.Col = col
            If grid.Value.ToString = "1" Then
                Exit For
            End If
            col = 15
            grid.Row = row
            grid.Col = col
            If grid.Value.ToString = "1" Then
                Exit For
            End If
        Next

        Select Case col
            Case 5
                If row = 5 Then
                    province = "2"
                ElseIf row = 6 Then
                    province = "4"
                ElseIf row = 7 Then
                    province = "7"
                End If

            Case 11
                If row = 5 Then
                    province = "5"
                ElseIf row = 6 Then
                    province = "9"
                ElseIf row = 7 Then
                    province = "8"
                End If
            Case 15
                If row = 5 Then
                    province = "3"
                ElseIf row = 6 Then
                    province = "6"
                ElseIf row = 7 Then
                    province = "1"
                Else
                    province = "10"
                End If
        End Select
        Return province

    End Function
    ''' <summary>
    ''' Ticks the single cell for a stored province code, using the same cell layout that
    ''' GetProvinceCD reads. Code "10", which GetProvinceCD returns when no province is ticked,
    ''' leaves every cell unticked.
    ''' </summary>
    Private Sub SetProvince(ByVal cd As String)
        'Sets the Province based on the ProvinceCode passed
        Dim col As Integer
        Dim row As Integer

        Select Case cd
            Case "1"
                col = 15
                row = 7
            Case "2"
                col = 5
                row = 5
            Case "3"
                col = 15
                row = 5
            Case "4"
                col = 5
                row = 6
            Case "5"
                col = 11
                row = 5
            Case "6"
                col = 15
                row = 6
            Case "7"
                col = 5
                row = 7
            Case "8"
                col = 11
                row = 7
            Case "9"
                col = 11
                row = 6
            Case "10"
                Exit Sub
        End Select

        ' SetText takes the column before the row, the reverse of the cases above.
        grid.SetText(col, row, 1)

    End Sub
    ''' <summary>
    ''' Makes the province cells act as a single choice: after a button click at (col, row), every
    ''' other ticked province cell is cleared and the clicked cell is left alone. Clicks outside
    ''' rows 4 to 7 return before anything changes. A click in row 4 matches none of the scanned
    ''' cells, so every ticked province cell is cleared. Reaching the end marks the page unsaved.
    ''' </summary>
    Private Sub UncheckOtherProvince(ByVal col As Integer, ByVal row As Integer)
        'unset every other province cell when one province is set
        Dim c As Integer
        Dim r As Integer
        If row < 4 Or row > 7 Then
            Exit Sub
        End If
        grid.Col = col
        grid.Row = row
        For r = 5 To 7
            c = 5
            If Not (c = col And r = row) Then
                grid.Col = c
                grid.Row = r
                If grid.Value.ToString = "1" Then
                    grid.SetText(c, r, 0)
                End If
            End If

            c = 11
            If Not (c = col And r = row) Then
                grid.Col = c
                grid.Row = r
                If grid.Value.ToString = "1" Then
                    grid.SetText(c, r, 0)
                End If
            End If

            c = 15
            If Not (c = col And r = row) Then
                grid.Col = c
                grid.Row = r
                If grid.Value.ToString = "1" Then
                    grid.SetText(c, r, 0)
                End If
            End If
        Next
        cmdSave.BackColor = Color.Yellow

    End Sub

    ''' <summary>
    ''' Replaces the campus's accreditation rows with one row per ticked SETA cell. Tick cells sit
    ''' in rows 35 to 38 of columns 3, 5, 8, 11 and 13, plus row 35 of column 15. Each tick's label
    ''' is read to its left, one column over for columns 3, 5, 13 and 15 and two over for 8 and 11,
    ''' and then turned into an id by GETSETAID. This runs only at the end of SaveGeneralInfo, after
    ''' the record update.
    ''' </summary>
    Private Sub SaveSETA()
        Dim row As Integer = 0
        Dim col As Integer = 0
        Dim setaCode As String = ""

        ' Every existing row for this college and campus is deleted first, whatever its survey
        ' year. Because of this, unticking a SETA removes it and a repeated save adds no
        ' duplicates.
        ExecuteNonResultQuery("DELETE * FROM tbl_SETAAccreditation WHERE collegeemisnumber = " & gCollegeEMIS & " and CampusEMISNumber = " & gCampusEMIS)

        'first check to see if there is an x in setafield only answer 1
        col = 3
        row = 35
        For row = 35 To 38
            grid.Row = row
            grid.Col = col
            setaCode = GetSpreadCellValue(grid, col, row)
            If setaCode = "1" Then
                ' The label text must match one of GETSETAID's names exactly; any other text is
                ' inserted with setaid 0.
                Dim setaName As String = GetSpreadCellValue(grid, col - 1, row)
                Dim setaID As Long = GETSETAID(setaName)
                ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)" & _
                                      "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaID & ")")
            End If
        Next

        col = 5
        row = 35
        For row = 35 To 38
            grid.Row = row
            grid.Col = col
            setaCode = GetSpreadCellValue(grid, col, row)
            If setaCode = "1" Then
                Dim setaName As String = GetSpreadCellValue(grid, col - 1, row)
                Dim setaID As Long = GETSETAID(setaName)
                ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)" & _
                                      "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaID & ")")
            End If
        Next

        col = 8
        row = 35
        For row = 35 To 38
            grid.Row = row
            grid.Col = col
            setaCode = GetSpreadCellValue(grid, col, row)
            If setaCode = "1" Then
                ' Columns 8 and 11 keep their labels two columns to the left rather than one.
                Dim setaName As String = GetSpreadCellValue(grid, col - 2, row)
                Dim setaID As Long = GETSETAID(setaName)
                ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)" & _
                                      "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaID & ")")
            End If
        Next

        col = 11
        row = 35
        For row = 35 To 38
            grid.Row = row
            grid.Col = col
            setaCode = GetSpreadCellValue(grid, col, row)
            If setaCode = "1" Then
                Dim setaName As String = GetSpreadCellValue(grid, col - 2, row)
                Dim setaID As Long = GETSETAID(setaName)
                ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)" & _
                                      "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaID & ")")
            End If
        Next

        col = 13
        row = 35
        For row = 35 To 38
            grid.Row = row
            grid.Col = col
            setaCode = GetSpreadCellValue(grid, col, row)
            If setaCode = "1" Then
                Dim setaName As String = GetSpreadCellValue(grid, col - 1, row)
                Dim setaID As Long = GETSETAID(setaName)
                ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)" & _
                                       "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaID & ")")
            End If
        Next

        ' Column 15 has a tick cell only in row 35, so it is read once instead of looped.
        col = 15
        row = 35
        grid.Row = row
        grid.Col = col
        setaCode = GetSpreadCellValue(grid, col, row)
        If setaCode = "1" Then
            Dim setaName As String = GetSpreadCellValue(grid, col - 1, row)
            Dim setaID As Long = GETSETAID(setaName)
            ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)" & _
                                  "VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaID & ")")
        End If
        ' Setting the Save button back to the Next button's colour clears the unsaved flag.
        cmdSave.BackColor = cmdNext.BackColor

    End Sub

    ''' <summary>
    ''' Maps each SETA label shown on the page to its stored id, 1 to 21. GETSETA reverses this onto
    ''' cells, so this order, read down each tick column, must match the positions there: ids 1 to 4
    ''' are column 3, rows 35 to 38; 5 to 8 are column 5; 9 to 12 are column 8; 13 to 16 are column
    ''' 11; 17 to 20 are column 13; and 21 is column 15, row 35.
    ''' </summary>
    Private Function GETSETAID(ByVal setaValue As String) As Long
        'look up the SETA_ID for the SETA name
        '0 = invalid lookup.

        Select Case setaValue
            Case "AGRISETA"
                Return 1
            Case "BANKSETA"
                Return 2
            Case "CATHSSET"
                Return 3
            Case "CETA"
                Return 4
            Case "CHIETA"
                Return 5
            Case "ETDP-SETA"
                Return 6
            Case "EWSETA"
                Return 7
            Case "FASSET"
                Return 8
            Case "FOODBEV"
                Return 9
            Case "FP&M SETA"
                Return 10
            Case "HWSETA"
                Return 11
            Case "INSETA"
                Return 12
            Case "LGSETA"
                Return 13
            Case "MERSETA"
                Return 14
            Case "MICT SETA"
                Return 15
            Case "MQA"
                Return 16
            Case "PSETA"
                Return 17
            Case "SASSETA"
                Return 18
            Case "SERVICES SETA"
                Return 19
            Case "TETA"
                Return 20
            Case "W&R-SETA"
                Return 21
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Both handlers receive every button click, but each checks its own row range. A click in the
    ''' province rows therefore affects only provinces, and a click in rows 35 to 38 affects only
    ''' SETA ticks.
    ''' </summary>
    Private Sub grid_ButtonClicked(ByVal sender As Object, ByVal e As AxFPSpread._DSpreadEvents_ButtonClickedEvent) Handles grid.ButtonClicked
        UncheckOtherProvince(grid.ActiveCol, grid.ActiveRow)
        ChangeSETA(grid.ActiveCol, grid.ActiveRow)
    End Sub

    ''' <summary>
    ''' Reads every field from its fixed cell and stops with a message at the first failed check;
    ''' otherwise it updates the campus record and rewrites the SETA rows. The checks run in this
    ''' order: street and suburb, manager name, MIS system answer, longitude present, latitude
    ''' present, longitude range, latitude range. An early exit leaves the Save button yellow, so
    ''' the page still counts as unsaved. Cell positions here must match those written in
    ''' LoadGeneralInfo.
    ''' </summary>
    Private Sub SaveGeneralInfo()

        'Building all the variables need to store the data on the front end
        Dim provinceTown As String = GetSpreadCellValue(grid, 6, 2)

        Dim collegeTradeName As String = GetSpreadCellValue(grid, 6, 3)

        ' Holds "10" when no province is ticked, and that value is stored as it is.
        Dim provinceCD As String = GetProvinceCD()

        Dim collegePOBox As String = GetSpreadCellValue(grid, 8, 11)

        Dim collegePOBag As String = GetSpreadCellValue(grid, 8, 12)

        Dim collegePOOffice As String = GetSpreadCellValue(grid, 8, 13)

        Dim collegePOCity As String = GetSpreadCellValue(grid, 8, 14)

        ' Postal and physical codes sit in column 14 of the same rows as the city and suburb.
        Dim collegePOCode As String = GetSpreadCellValue(grid, 14, 14)

        Dim collegePRBuilding As String = GetSpreadCellValue(grid, 8, 16)

        Dim collegePRNo As String = GetSpreadCellValue(grid, 8, 17)

        Dim collegePRStreet As String = GetSpreadCellValue(grid, 8, 18)

        Dim collegePRSuburb As String = GetSpreadCellValue(grid, 8, 19)

        If collegePRStreet = "" Or collegePRSuburb = "" Then
            ShowMessage("Please Complete the physical address of the college to continue", "User Message")
            Exit Sub
        End If

        Dim collegePRCode As String = GetSpreadCellValue(grid, 14, 19)

        Dim collegeMunicipalArea As String = GetSpreadCellValue(grid, 8, 20)

        Dim collegeTelHrs As String = GetSpreadCellValue(grid, 8, 21)

        Dim collegeTelAfterHrs As String = GetSpreadCellValue(grid, 8, 22)

        Dim collegeFax As String = GetSpreadCellValue(grid, 8, 23)


        Dim collegeWebsite As String = GetSpreadCellValue(grid, 6, 24)

        Dim collegeEmail As String = GetSpreadCellValue(grid, 6, 25)

        Dim managerName As String = GetSpreadCellValue(grid, 5, 26)

        If managerName = "" Then
            ShowMessage("Please complete the name of the principal or campus manager to continue.", "User Message")
            Exit Sub
        End If
        Dim managerCell As String = GetSpreadCellValue(grid, 6, 27) 'cell

        Dim managerTel3 As String = GetSpreadCellValue(grid, 13, 27)

        Dim managerFax As String = GetSpreadCellValue(grid, 6, 28)

        Dim managerCell1 As String = GetSpreadCellValue(grid, 13, 28)

        Dim managerEmail As String = GetSpreadCellValue(grid, 6, 29)

        Dim mISSYSTEM As String = GetSpreadCellValue(grid, 15, 30)
        ' A blank cell or "0" counts as unanswered; LoadGeneralInfo also leaves this cell blank
        ' when the stored value is 0.
        If mISSYSTEM = "" Or mISSYSTEM = "0" Then
            ShowMessage("Please complete question 1.17.1 to continue.", "User Message")
            Exit Sub
        End If

        Dim mISManagerName As String = GetSpreadCellValue(grid, 8, 31)

        Dim mISManagerTEL As String = GetSpreadCellValue(grid, 6, 32)

        Dim mISManagerFAX As String = GetSpreadCellValue(grid, 13, 32)

        Dim mISManagerEMAIL As String = GetSpreadCellValue(grid, 6, 33)

        Dim longitude As String = GetSpreadCellValue(grid, 6, 41)
        Dim latitude As String = GetSpreadCellValue(grid, 6, 42)
        If longitude = "" Then
            ShowMessage("You need to enter the Longitude.", "User Message")
            Exit Sub
        End If
        If latitude = "" Then
            ShowMessage("You need to enter the Latitude.", "User Message")
            Exit Sub
        End If
        ' Text that is not a number is refused with the range message. The cell text is converted
        ' to Double for the comparison. Accepted values lie strictly between 15.999999 and 34. For
        ' example, 16 and 33.9 pass, while 15.999999 and 34 fail.
        If Not Double.TryParse(longitude, Nothing) OrElse longitude <= 15.999999 OrElse longitude >= 34 Then
            ShowMessage("Longitude value must be between 16 and 33.", "User Message")
            Exit Sub
        End If
        ' Same rule as longitude: the text must parse and lie strictly between -35.000001 and
        ' -21.999999. For example, -35 and -22 pass, while -35.1 and -21.9 fail.
        If Not Double.TryParse(latitude, Nothing) OrElse latitude <= -35.000001 OrElse latitude >= -21.999999 Then
            ShowMessage("Latitude value must be between -35 and -22.", "User Message")
            Exit Sub
        End If


        ' The cell holds an index of "0", "1" or "2", which is stored as its label text. Any other
        ' value becomes a single space, which Trim in the UPDATE turns into an empty string.
        Dim tvetCollegeType As String = GetSpreadCellValue(grid, 9, 43)
        Select Case tvetCollegeType
            Case "0"
                tvetCollegeType = "Conventional TVET College"
            Case "1"
                tvetCollegeType = "E&T Provider"
            Case "2"
                tvetCollegeType = "Workplace Provider"
            Case Else
                tvetCollegeType = " "
        End Select

        'update the tbl_GeneralCollegeInformation with the data from the form
        ExecuteNonResultQuery("UPDATE tbl_GeneralCollegeInformation set Provincecd = '" & provinceCD & "', " & _
                              "Collegetradename = '" & safesql(Trim(collegeTradeName)) & "', " & _
                              "Postal_box = '" & safesql(Trim(collegePOBox)) & "', " & _
                              "Postal_bag = '" & safesql(Trim(collegePOBag)) & "', " & _
                              "Postal_office = '" & safesql(Trim(collegePOOffice)) & "', " & _
                              "Postal_city = '" & safesql(Trim(collegePOCity)) & "', " & _
                              "Postal_Code = '" & safesql(Trim(collegePOCode)) & "', " & _
                              "Physical_Building = '" & safesql(Trim(collegePRBuilding)) & "', " & _
                              "Telephone2 = '" & safesql(Trim(collegeTelAfterHrs)) & "', " & _
                              "Telephone3 = '" & safesql(Trim(managerTel3)) & "', " & _
                              "Fax1 = '" & safesql(Trim(managerFax)) & "', " & _
                              "Cellphone1 = '" & safesql(Trim(managerCell1)) & "', " & _
                              "Email1 = '" & safesql(Trim(managerEmail)) & "', " & _
                              "Physical_Street = '" & safesql(Trim(collegePRNo)) & " " & safesql(Trim(collegePRStreet)) & "', " & _
                              "Physical_City = '" & safesql(Trim(collegePRSuburb)) & "', " & _
                              "Physical_Code = '" & safesql(Trim(collegePRCode)) & "', " & _
                              "Cellphone = '" & safesql(Trim(managerCell)) & "', " & _
                              "email = '" & safesql(Trim(collegeEmail)) & "', " & _
                              "website = '" & safesql(Trim(collegeWebsite)) & "', " & _
                              "MISSystem = " & CInt(mISSYSTEM) & ", " & _
                              "MISManagerName = '" & safesql(Trim(mISManagerName)) & "', " & _
                              "Municipalarea = '" & safesql(Trim(collegeMunicipalArea)) & "', " & _
                              "Manager = '" & safesql(Trim(managerName)) & "', " & _
                              "Telephone = '" & safesql(Trim(collegeTelHrs)) & "', " & _
                              "Facsimile = '" & safesql(Trim(collegeFax)) & "', " & _
                              "MISTelephone = '" & safesql(Trim(mISManagerTEL)) & "', " & _
                              "MISFacsimile = '" & safesql(Trim(mISManagerFAX)) & "', " & _
                              "MISEmail= '" & safesql(Trim(mISManagerEMAIL)) & "', " & _
                              "MISYear = '" & gYear & "', " & _
                              "GISLongitude = '" & Trim(longitude) & "', " & _
                              "GISlatitude = '" & Trim(latitude) & "', " & _
                              "collegetype = '" & Trim(tvetCollegeType) & "'," & _
                              "SurveyYear = " & gYear & " where CollegeEmisNumber = " & gCollegeEMIS & _
                              " and Campusnumber = " & gCampusEMIS)

        'save SETA
        SaveSETA()



    End Sub

    ''' <summary>
    ''' Fills the page from the campus's tbl_GeneralCollegeInformation row, writing each column to
    ''' the cell that SaveGeneralInfo later reads it from. With no matching row nothing is written;
    ''' with several, each is written in turn and the last one's values remain. Province and MIS
    ''' system values of "0" are skipped, so their cells stay unticked or blank.
    ''' </summary>
    Private Sub LoadGeneralInfo()
        Dim tbl As DataTable = ExecuteResultQuery("Select * from tbl_GeneralCollegeInformation WHERE CollegeEmisNumber = " & gCollegeEMIS & " and Campusnumber = " & gCampusEMIS)

        For Each r As DataRow In tbl.Rows
            grid.SetText(6, 3, r("Collegetradename").ToString())

            ' A stored code of "10" passes this test, but SetProvince ignores it, so no province
            ' is ticked.
            If r("ProvinceCD").ToString <> "0" Then
                SetProvince(r("ProvinceCD").ToString())
            End If

            grid.SetText(8, 11, r("Postal_box").ToString())

            grid.SetText(8, 12, r("Postal_bag").ToString())

            grid.SetText(8, 13, r("Postal_office").ToString())

            grid.SetText(8, 14, r("Postal_city").ToString())

            grid.SetText(14, 14, r("Postal_Code").ToString())

            grid.SetText(8, 16, r("Physical_Building").ToString())

            ' A null street value leaves both the street number and street name cells untouched.
            If (Not IsDBNull(r("physical_street"))) Then
                Dim len As Integer
                Dim len1 As Integer
                Dim streetNumber As String
                Dim streetName As String

                ' Physical_Street holds the street number and street joined by one space, so this
                ' splits at the first space. For "12 Main Road": IndexOf gives 2, len1 = 12 - 2 =
                ' 10, len = 11, streetNumber = Substring(0, 2) = "12", streetName = Substring(3, 9)
                ' = "Main Road". With no number saved the value is " Main Road", giving
                ' streetNumber = "" and streetName = "Main Road". A number that contains a space,
                ' such as "12 A", comes back as "12" and "A Main Road". A stored value with no space
                ' comes back whole as the street, with no number.
                len = r("physical_street").ToString.IndexOf(" ")
                len1 = r("physical_street").ToString.Length - len
                len = r("physical_street").ToString.Length - 1
                streetNumber = r("physical_street").ToString.Substring(0, Math.Max(0, len - len1 + 1))
                streetName = r("physical_street").ToString.Substring(len - len1 + 2, len1 - 1)
                grid.SetText(8, 17, streetNumber)
                grid.SetText(8, 18, streetName)
            End If

            grid.SetText(8, 19, r("Physical_City").ToString())

            grid.SetText(14, 19, r("Physical_Code").ToString())

            grid.SetText(8, 20, r("municipalarea").ToString())

            grid.SetText(8, 21, r("telephone").ToString())

            grid.SetText(8, 23, r("facsimile").ToString())

            grid.SetText(8, 22, r("Telephone2").ToString())

            grid.SetText(6, 25, r("email").ToString())

            grid.SetText(6, 24, r("website").ToString())

            grid.SetText(5, 26, r("Manager").ToString())

            grid.SetText(6, 27, r("Cellphone").ToString())

            grid.SetText(13, 27, r("Telephone3").ToString())

            grid.SetText(6, 28, r("Fax1").ToString())

            grid.SetText(6, 29, r("Email1").ToString())

            If r("MISSystem").ToString <> "0" Then
                grid.SetText(15, 30, r("MISSystem").ToString())
            End If

            grid.SetText(8, 31, r("MISManagerName").ToString())

            grid.SetText(6, 32, r("MIStelephone").ToString())

            grid.SetText(13, 32, r("MISfacsimile").ToString())

            grid.SetText(6, 33, r("MISemail").ToString())

            grid.SetText(6, 41, r("GISLongitude").ToString())

            grid.SetText(6, 42, r("GISLAtitude").ToString())

            ' The stored label text is written as it is, while SaveGeneralInfo maps only "0", "1"
            ' or "2" in this cell to a label.
            grid.SetText(9, 43, r("collegetype").ToString())

            grid.SetText(13, 28, r("Cellphone1").ToString())
        Next
    End Sub

    ''' <summary>
    ''' Ticks the SETA cell for each accreditation row of this college and campus, from any survey
    ''' year, reversing the id mapping of GETSETAID and SaveSETA. Ids outside 1 to 21, such as the 0
    ''' stored for an unknown label, tick nothing.
    ''' </summary>
    Private Sub GETSETA()
        Dim tbl As DataTable = ExecuteResultQuery("Select * from tbl_Setaaccreditation  WHERE collegeemisnumber = " & gCollegeEMIS & " and CampusEMisNumber = " & gCampusEMIS)
        For Each r As DataRow In tbl.Rows
            Select Case r("setaID")
                Case 1
                    grid.SetText(3, 35, "1")
                Case 2
                    grid.SetText(3, 36, "1")
                Case 3
                    grid.SetText(3, 37, "1")
                Case 4
                    grid.SetText(3, 38, "1")
                Case 5
                    grid.SetText(5, 35, "1")
                Case 6
                    grid.SetText(5, 36, "1")
                Case 7
                    grid.SetText(5, 37, "1")
                Case 8
                    grid.SetText(5, 38, "1")
                Case 9
                    grid.SetText(8, 35, "1")
                Case 10
                    grid.SetText(8, 36, "1")
                Case 11
                    grid.SetText(8, 37, "1")
                Case 12
                    grid.SetText(8, 38, "1")
                Case 13
                    grid.SetText(11, 35, "1")
                Case 14
                    grid.SetText(11, 36, "1")
                Case 15
                    grid.SetText(11, 37, "1")
                Case 16
                    grid.SetText(11, 38, "1")
                Case 17
                    grid.SetText(13, 35, "1")
                Case 18
                    grid.SetText(13, 36, "1")
                Case 19
                    grid.SetText(13, 37, "1")
                Case 20
                    grid.SetText(13, 38, "1")
                Case 21
                    grid.SetText(15, 35, "1")
            End Select
        Next

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saving runs only while the button is yellow. grid_EditChange, UncheckOtherProvince and
        ' ChangeSETA set that colour and SaveSETA clears it, so clicking Save on an unchanged page
        ' does nothing.
        If cmdSave.BackColor <> Color.Yellow Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        SaveGeneralInfo()
        Cursor = Cursors.Default
    End Sub

    Private Sub frmGeneralInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "General Information TVET College: " & gCampusName

        ' Cell (6, 2) always shows the global college name, since LoadGeneralInfo never writes to
        ' it. SETA ticks are applied after the record fields.
        grid.SetText(6, 2, gCollegeName)
        LoadGeneralInfo()
        GETSETA()
    End Sub

    Private Sub frmGeneralInformation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' With gStatus 0 the whole application ends after setStatus; any other status calls
        ' resetStatus and only this form closes.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        ' A yellow Save button means unsaved edits, and answering no to the question keeps the
        ' user on this page.
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If

        frmStaffInformation.Show()
        ' setStatus runs before Me.Close, so it has already run by the time FormClosing tests
        ' gStatus.
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdMainMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' Same unsaved check as cmdNext_Click, but it returns to the main menu.
        If cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbCrLf & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If

        frmMainMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' The printed header names the college and its EMIS number, and the sheet is printed with
        ' fixed top and left margins.
        grid.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        grid.PrintMarginTop = 530
        grid.PrintMarginLeft = 490
        grid.PrintSheet()
    End Sub

    Private Sub grid_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles grid.EditChange
        ' Any typed change in a cell marks the page unsaved.
        cmdSave.BackColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Marks the page unsaved when a button click lands on one of the SETA tick columns in rows 35
    ''' to 38; clicks elsewhere change nothing.
    ''' </summary>
    Private Sub ChangeSETA(ByVal c As Integer, ByVal r As Integer)
        If r < 35 Or r > 38 Then
            Exit Sub
        End If
        Select Case c
            Case 3, 5, 8, 11, 13, 15
                cmdSave.BackColor = Color.Yellow
        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
