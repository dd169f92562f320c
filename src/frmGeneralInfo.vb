''' <summary>
''' Edits one campus's general-information survey record and its SETA accreditation ticks in a
''' single spreadsheet-style grid, keyed by the global college and campus EMIS numbers. On load,
''' LoadGeneralInfo fills the grid from tbl_GeneralCollegeInformation and GETSETA then sets the
''' accreditation ticks; both address cells by fixed (column, row) pairs that the save path reads
''' back at the same positions. The Save button's yellow back color acts as the unsaved-changes
''' flag: grid edits and clicks in the tick area set it, saving restores it to cmdNext's color, and
''' the navigation buttons ask before leaving while it is yellow. Saving validates required fields
''' and coordinates, updates the existing general-information row, then rewrites the campus's
''' accreditation rows by deleting them and inserting one per ticked cell.
''' </summary>
Public Class frmGeneralInfo

    Private Sub cmdSites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmGeneralInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "General Information TVET College: " + gCampusName
        Me.Cursor = Cursors.WaitCursor
        ' Cell (6, 2) holds the college name and is taken from gCollegeName, not from the
        ' database; LoadGeneralInfo never writes this cell.
        Me.gridGeneralInfo.SetText(6, 2, gCollegeName)
        LoadGeneralInfo()
        GETSETA()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Marks each accreditation stored for this college and campus by writing "1" into a tick cell
    ''' whose position depends on the SETA id. Ids 1–4 go to column 3, 5–8 to column 5, 9–12 to
    ''' column 8, 13–16 to column 11 and 17–20 to column 13, each group filling rows 37 to 40 in
    ''' order; id 21 goes to column 15, row 37. For example, setaID 10 lands at column 8, row 38.
    ''' Ids outside 1–21 match no Case and are skipped.
    ''' </summary>
    Private Sub GETSETA()
        Dim dtSetaList As DataTable
        ' An empty result leaves every tick cell as it was. These positions must stay in step with
        ' SaveSETA's loops and GETSETAID, or a saved tick reloads into a different cell.
        dtSetaList = modDatabaseConnection.ExecuteResultQuery("Select * from tbl_Setaaccreditation  WHERE collegeemisnumber = " & gCollegeEMIS & " and CampusEMisNumber = " & gCampusEMIS)
        For Each drDataPull As DataRow In dtSetaList.Rows
            Select Case drDataPull("setaID")
                'Rows for Farming
                Case 1
                    Me.gridGeneralInfo.SetText(3, 37, "1")
                Case 2
                    Me.gridGeneralInfo.SetText(3, 38, "1")
                Case 3
                    Me.gridGeneralInfo.SetText(3, 39, "1")
                Case 4
                    Me.gridGeneralInfo.SetText(3, 40, "1")
                Case 5
                    Me.gridGeneralInfo.SetText(5, 37, "1")
                Case 6
                    Me.gridGeneralInfo.SetText(5, 38, "1")
                Case 7
                    Me.gridGeneralInfo.SetText(5, 39, "1")
                Case 8
                    Me.gridGeneralInfo.SetText(5, 40, "1")
                Case 9
                    Me.gridGeneralInfo.SetText(8, 37, "1")
                Case 10
                    Me.gridGeneralInfo.SetText(8, 38, "1")
                Case 11
                    Me.gridGeneralInfo.SetText(8, 39, "1")
                Case 12
                    Me.gridGeneralInfo.SetText(8, 40, "1")
                Case 13
                    Me.gridGeneralInfo.SetText(11, 37, "1")
                Case 14
                    Me.gridGeneralInfo.SetText(11, 38, "1")
                Case 15
                    Me.gridGeneralInfo.SetText(11, 39, "1")
                Case 16
                    Me.gridGeneralInfo.SetText(11, 40, "1")
                Case 17
                    Me.gridGeneralInfo.SetText(13, 37, "1")
                Case 18
                    Me.gridGeneralInfo.SetText(13, 38, "1")
                Case 19
                    Me.gridGeneralInfo.SetText(13, 39, "1")
                Case 20
                    Me.gridGeneralInfo.SetText(13, 40, "1")
                Case 21
                    Me.gridGeneralInfo.SetText(15, 37, "1")
            End Select
        Next
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The yellow back color is the dirty flag, so a click when nothing has changed does
        ' nothing.
        If Me.cmdSave.BackColor <> Color.Yellow Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        SaveGeneralInfo()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Reads each field from its fixed grid cell and checks the required ones. Only then does it
    ''' issue one UPDATE for the row matching gCollegeEMIS and gCampusEMIS, followed by SaveSETA.
    ''' Every validation failure shows a message and exits before any database write, leaving the
    ''' button yellow so the data still counts as unsaved. Because this is an UPDATE, nothing is
    ''' stored if no row exists yet for this college and campus.
    ''' </summary>
    Private Sub SaveGeneralInfo()
        Dim Name, Telephone As String
        Dim postbox, postbag, postoffice, postcity, postcode, physicalbuildind As String
        Dim Faxnumber, cellphone, cellphone1, email, manageremail As String
        Dim municipalarea, managername, telephone2, telephone3 As String
        Dim website, facsimilenumber, MISSystem, MISManagerName, MISTelepone, MISFacsimile As String
        Dim MISEMail, lat, lon, provincecode, COLLEGETradeName As String
        Dim Type As String
        Dim physicalnumber, physicalcity, physicalcode, physicalstreet As String

        '1.1
        Name = GetSpreadCellValue(Me.gridGeneralInfo, 6, 2)
        '1.2
        COLLEGETradeName = GetSpreadCellValue(Me.gridGeneralInfo, 6, 3)
        '1.3
        provincecode = GetSpreadCellValue(Me.gridGeneralInfo, 15, 4)
        ' A blank province becomes 0 because the value goes unquoted into the UPDATE as a number.
        ' LoadGeneralInfo skips a stored 0, so it reloads as an empty cell.
        If provincecode = "" Or provincecode = " " Then
            provincecode = "0"
        End If
        '1.4
        postbox = GetSpreadCellValue(Me.gridGeneralInfo, 8, 8)
        postbag = GetSpreadCellValue(Me.gridGeneralInfo, 8, 9)
        postoffice = GetSpreadCellValue(Me.gridGeneralInfo, 8, 10)
        postcity = GetSpreadCellValue(Me.gridGeneralInfo, 8, 11)
        postcode = GetSpreadCellValue(Me.gridGeneralInfo, 14, 11)
        '1.5
        physicalbuildind = GetSpreadCellValue(Me.gridGeneralInfo, 8, 13)
        physicalnumber = GetSpreadCellValue(Me.gridGeneralInfo, 8, 14)
        physicalstreet = GetSpreadCellValue(Me.gridGeneralInfo, 8, 15)
        physicalcity = GetSpreadCellValue(Me.gridGeneralInfo, 8, 16)
        ' Street and city are required; the building and street-number cells may stay empty.
        If physicalstreet = "" Or physicalcity = "" Then
            ShowMessage("Please Complete the physical address of the college to continue", "User Message")
            Exit Sub
        End If
        physicalcode = GetSpreadCellValue(Me.gridGeneralInfo, 14, 16)
        '1.6
        municipalarea = GetSpreadCellValue(Me.gridGeneralInfo, 8, 17)
        '1.7
        Telephone = GetSpreadCellValue(Me.gridGeneralInfo, 8, 18)
        telephone2 = GetSpreadCellValue(Me.gridGeneralInfo, 8, 20)
        facsimilenumber = GetSpreadCellValue(Me.gridGeneralInfo, 14, 18)
        '1.8
        website = GetSpreadCellValue(Me.gridGeneralInfo, 8, 21)
        email = GetSpreadCellValue(Me.gridGeneralInfo, 8, 22)
        '1.9
        managername = GetSpreadCellValue(Me.gridGeneralInfo, 8, 23)
        If managername = "" Then
            ShowMessage("Please complete the name of the principal or campus manager to continue.", "User Message")
            Exit Sub
        End If
        '1.10
        cellphone = GetSpreadCellValue(Me.gridGeneralInfo, 8, 24)
        telephone3 = GetSpreadCellValue(Me.gridGeneralInfo, 14, 24)
        '1.11
        Faxnumber = GetSpreadCellValue(Me.gridGeneralInfo, 8, 25)
        cellphone1 = GetSpreadCellValue(Me.gridGeneralInfo, 14, 25)
        '1.12
        manageremail = GetSpreadCellValue(Me.gridGeneralInfo, 8, 26)
        MISSystem = GetSpreadCellValue(Me.gridGeneralInfo, 14, 27)
        ' An empty value or 0 counts as unanswered, matching LoadGeneralInfo, which leaves the
        ' cell blank for a stored 0. The value is later written unquoted through CInt.
        If MISSystem = "" Or MISSystem = "0" Then
            ShowMessage("Please complete question 1.17.1 to continue.", "User Message")
            Exit Sub
        End If
        ' 1.13
        MISManagerName = GetSpreadCellValue(Me.gridGeneralInfo, 10, 28)
        MISTelepone = GetSpreadCellValue(Me.gridGeneralInfo, 8, 29)
        MISFacsimile = GetSpreadCellValue(Me.gridGeneralInfo, 14, 29)
        MISEMail = GetSpreadCellValue(Me.gridGeneralInfo, 8, 30)
        '1.14
        lon = GetSpreadCellValue(Me.gridGeneralInfo, 8, 32)
        lat = GetSpreadCellValue(Me.gridGeneralInfo, 8, 33)

     
        ' Empty coordinates are reported before the numeric check, so the message names the
        ' missing field.
        If lon = "" Then
            ShowMessage("You need to enter the Longitude.", "User Message")
            Exit Sub
        End If
        If lat = "" Then
            ShowMessage("You need to enter the Latitude.", "User Message")
            Exit Sub
        End If

        ' OrElse short-circuits, so the string is implicitly converted and compared as a number
        ' only after TryParse has accepted it; passing Nothing discards the parsed value. Accepted
        ' values lie strictly between 15.999999 and 34: 28.19 passes, while 15.99 or 34 fails.
        If Not Double.TryParse(lon, Nothing) OrElse lon <= 15.999999 OrElse lon >= 34 Then
            ShowMessage("Longitude value must be between 16 and 33.", "User Message")
            Exit Sub
        End If
        ' Latitude follows the same scheme and accepts values strictly between -35.000001 and
        ' -21.999999: -25.75 passes, while -35.5 or -21.9 fails.
        If Not Double.TryParse(lat, Nothing) OrElse lat <= -35.000001 OrElse lat >= -21.999999 Then
            ShowMessage("Latitude value must be between -35 and -22.", "User Message")
            Exit Sub
        End If

        ' The type cell holds a code from "0" to "2", which is stored as its descriptive text. Any
        ' other value, including empty, becomes a single space, and Trim in the UPDATE turns that
        ' into an empty string.
        Type = GetSpreadCellValue(Me.gridGeneralInfo, 12, 34)
        Select Case Type
            Case "0"
                Type = "Conventional College"
            Case "1"
                Type = "Education & Training Provider"
            Case "2"
                Type = "Workplace Provider"
            Case Else
                Type = " "
        End Select


        ' Physical_Street is stored as the number, a space, then the street name, which is the
        ' form LoadGeneralInfo splits at the first space. Coordinates go in as trimmed text, and
        ' gYear fills both MISYear and SurveyYear.
        modDatabaseConnection.ExecuteNonResultQuery("UPDATE tbl_GeneralCollegeInformation set Provincecd = " & provincecode & ", Collegetradename = '" & modDatabaseConnection.safesql(Trim(COLLEGETradeName)) & "', Postal_box = '" & modDatabaseConnection.safesql(Trim(postbox)) & "', Postal_bag = '" & modDatabaseConnection.safesql(Trim(postbag)) & "', Postal_office = '" & modDatabaseConnection.safesql(Trim(postoffice)) & "', Postal_city = '" & modDatabaseConnection.safesql(Trim(postcity)) & "', Postal_Code = '" & modDatabaseConnection.safesql(Trim(postcode)) & "', Physical_Building = '" & modDatabaseConnection.safesql(Trim(physicalbuildind)) & "', Telephone2 = '" & modDatabaseConnection.safesql(Trim(telephone2)) & "', Telephone3 = '" & modDatabaseConnection.safesql(Trim(telephone3)) & "', Fax1 = '" & modDatabaseConnection.safesql(Trim(Faxnumber)) & "', Cellphone1 = '" & modDatabaseConnection.safesql(Trim(cellphone1)) & "', Email1 = '" & modDatabaseConnection.safesql(Trim(manageremail)) & "', Physical_Street = '" & modDatabaseConnection.safesql(Trim(physicalnumber)) & " " & modDatabaseConnection.safesql(Trim(physicalstreet)) & "', Physical_City = '" & modDatabaseConnection.safesql(Trim(physicalcity)) & "', Physical_Code = '" & modDatabaseConnection.safesql(Trim(physicalcode)) & "', Cellphone = '" & modDatabaseConnection.safesql(Trim(cellphone)) & "', email = '" & modDatabaseConnection.safesql(Trim(email)) & "', website = '" & modDatabaseConnection.safesql(Trim(website)) & "', MISSystem = " & CInt(MISSystem) & ", MISManagerName = '" & modDatabaseConnection.safesql(Trim(MISManagerName)) & "', Municipalarea = '" & modDatabaseConnection.safesql(Trim(municipalarea)) & "', Manager = '" & modDatabaseConnection.safesql(Trim(managername)) & "', Telephone = '" & modDatabaseConnection.safesql(Trim(Telephone)) & "', Facsimile = '" & modDatabaseConnection.safesql(Trim(facsimilenumber)) & "', MISTelephone = '" & modDatabaseConnection.safesql(Trim(MISTelepone)) & "', MISFacsimile = '" & modDatabaseConnection.safesql(Trim(MISFacsimile)) & "', MISEmail= '" & modDatabaseConnection.safesql(Trim(MISEMail)) & "', MISYear = '" & gYear & "', GISLongitude = '" & Trim(lon) & "', GISlatitude = '" & Trim(lat) & "', collegetype = '" & Trim(Type) & "',SurveyYear = " & gYear & " where CollegeEmisNumber = " & gCollegeEMIS & " and Campusnumber = " & gCampusEMIS)
        ' The accreditation rows are rewritten only after the UPDATE call has returned.
        SaveSETA()
        'Set color of Save button back to original color
        Me.cmdSave.BackColor = Me.cmdNext.BackColor
    End Sub

    ''' <summary>
    ''' Replaces this campus's accreditation rows. It deletes them all, then walks rows 37 to 40 of
    ''' tick columns 3, 5, 8, 11 and 13, plus the single cell at column 15, row 37, inserting one
    ''' row for each cell holding "1". The SETA id comes from the label cell to the left of the
    ''' tick, passed through GETSETAID: the label is one column over for columns 3, 5, 13 and 15 and
    ''' two over for columns 8 and 11. Unticked cells produce no row, so clearing every tick leaves
    ''' no rows for this campus.
    ''' </summary>
    Private Sub SaveSETA()

        Dim Column_Index As Integer
        Dim Row_index As Integer = 0
        Dim CellValue As String = ""
        Dim setaName As String
        Dim setaid As Long

        ' Deleting first makes the insert loops the only source of rows for this campus, so
        ' repeated saves do not accumulate duplicates.
        modDatabaseConnection.ExecuteNonResultQuery("DELETE * FROM tbl_SETAAccreditation WHERE collegeemisnumber = " & gCollegeEMIS & " and CampusEMISNumber = " & gCampusEMIS)
        Column_Index = 3
        Row_index = 37
        '''''''''''''''''' Insert Farming Values'''''''''''''''''''''''''''''''''''''''''
        Do Until Row_index = 41
            Me.gridGeneralInfo.Row = Row_index
            Me.gridGeneralInfo.Col = Column_Index

            CellValue = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index, Row_index)
            If CellValue = "1" Then
                ' The label one column to the left names the SETA. For the round trip with
                ' GETSETA, the label at column 2, row 37 must map to id 1, row 38 to id 2, and so
                ' on.
                setaName = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index - 1, Row_index)
                setaid = GETSETAID(setaName)
                modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaid & ")")
            End If
            Row_index = Row_index + 1
        Loop

        Column_Index = 5
        Row_index = 37
        '''''''''''''''''''' Insert Fashion Values '''''''''''''''''''''''''''''''''''''''''''''''''''
        Do Until Row_index = 41
            Me.gridGeneralInfo.Row = Row_index
            Me.gridGeneralInfo.Col = Column_Index

            CellValue = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index, Row_index)
            If CellValue = "1" Then
                setaName = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index - 1, Row_index)
                setaid = GETSETAID(setaName)
                modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaid & ")")
            End If
            Row_index = Row_index + 1
        Loop


        Column_Index = 8
        Row_index = 37
        '''''''''''''''''''''' Insert Financial Services Values '''''''''''''''''''''''''''''''''
        Do Until Row_index = 41
            Me.gridGeneralInfo.Row = Row_index
            Me.gridGeneralInfo.Col = Column_Index

            CellValue = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index, Row_index)
            If CellValue = "1" Then
                ' This group's label sits two columns to the left, so a tick at column 8, row 38
                ' reads the name at column 6, row 38. That name must map to id 10 for GETSETA to
                ' reload the tick in the same cell.
                setaName = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index - 2, Row_index)
                setaid = GETSETAID(setaName)
                modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaid & ")")
            End If
            Row_index = Row_index + 1
        Loop


        Column_Index = 11
        Row_index = 37
        '''''''''''''''''''''''''' Insert Merchandizing Values '''''''''''''''''''''''''''''''''''''''
        Do Until Row_index = 41
            Me.gridGeneralInfo.Row = Row_index
            Me.gridGeneralInfo.Col = Column_Index

            CellValue = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index, Row_index)
            If CellValue = "1" Then
                ' Two columns to the left here as well; the name beside column 11, row 37 must map
                ' to id 13.
                setaName = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index - 2, Row_index)
                setaid = GETSETAID(setaName)
                modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaid & ")")
            End If
            Row_index = Row_index + 1
        Loop

        Column_Index = 13
        Row_index = 37
        ''''''''''''''''''''''''' Insert Culture Values ''''''''''''''''''''''''''''''''''''''
        Do Until Row_index = 41
            Me.gridGeneralInfo.Row = Row_index
            Me.gridGeneralInfo.Col = Column_Index

            CellValue = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index, Row_index)
            If CellValue = "1" Then
                setaName = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index - 1, Row_index)
                setaid = GETSETAID(setaName)
                modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaid & ")")
            End If
            Row_index = Row_index + 1
        Loop

        Column_Index = 15
        Row_index = 37
        ''''''''''''''''''''''''' Insert None Values ''''''''''''''''''''''''''''''''''''''
        Me.gridGeneralInfo.Row = Row_index
        Me.gridGeneralInfo.Col = Column_Index

        CellValue = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index, Row_index)
        If CellValue = "1" Then
            setaName = GetSpreadCellValue(Me.gridGeneralInfo, Column_Index - 1, Row_index)
            setaid = GETSETAID(setaName)
            modDatabaseConnection.ExecuteNonResultQuery("Insert into tbl_SETAAccreditation(Collegeemisnumber,campusemisnumber,surveyyear,setaid)VALUES(" & gCollegeEMIS & "," & gCampusEMIS & "," & gYear & "," & setaid & ")")
        End If

        ' Resets the dirty flag; SaveGeneralInfo resets it again after this returns.
        Me.cmdSave.BackColor = Me.cmdNext.BackColor
    End Sub

    ''' <summary>
    ''' Maps a grid label to its SETA id by exact match, with ids 1 to 21 following the order of the
    ''' Cases. A name that matches no Case reaches End Function without a Return, so the result is
    ''' 0, the default for Long.
    ''' </summary>
    Private Function GETSETAID(ByVal setaValue As String) As Long
        Select Case setaValue
            Case "AGRISETA"
                Return (1)
            Case "BANKSETA"
                Return (2)
            Case "CATHSSET"
                Return (3)
            Case "CETA"
                Return (4)
            Case "CHIETA"
                Return (5)
            Case "ETDP-SETA"
                Return (6)
            Case "EWSETA"
                Return (7)
            Case "FASSET"
                Return (8)
            Case "FOODBEV"
                Return (9)
            Case "FP&M SETA"
                Return (10)
            Case "HWSETA"
                Return (11)
            Case "INSETA"
                Return (12)
            Case "LGSETA"
                Return (13)
            Case "MERSETA"
                Return (14)
            Case "MICT SETA"
                Return (15)
            Case "MQA"
                Return (16)
            Case "PSETA"
                Return (17)
            Case "SASSETA"
                Return (18)
            Case "SERVICES SETA"
                Return (19)
            Case "TETA"
                Return (20)
            Case "W&R-SETA"
                Return (21)
        End Select
    End Function

    Private Sub cmdMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainMenu.Click
        ' Asks before leaving only while the data is marked unsaved; answering no keeps this form
        ' open.
        If Me.cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine _
                     & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If
        frmMainMenu.Show()
        ' setStatus runs before Close, so the FormClosing handler that Close triggers sees
        ' whatever gStatus value setStatus leaves.
        setStatus()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the campus row from tbl_GeneralCollegeInformation into the same cells SaveGeneralInfo
    ''' reads. With no matching row the loop body never runs and the grid keeps its existing
    ''' contents; with several rows, later rows overwrite earlier ones. Each value goes through
    ''' ToString, so a null column writes an empty string. physical_street is the exception: it is
    ''' checked for DBNull before it is split.
    ''' </summary>
    Private Sub LoadGeneralInfo()
        Dim dtCollegeInfo As DataTable
        dtCollegeInfo = modDatabaseConnection.ExecuteResultQuery("Select * from tbl_GeneralCollegeInformation WHERE CollegeEmisNumber = " & gCollegeEMIS & " and Campusnumber = " & gCampusEMIS)
        Dim streetName As String
        Dim streetNameLength As Integer
        Dim streetNumber As String
        Dim streetIndex As Integer
        Dim valueLength As Integer
        For Each drCollegeinfo As DataRow In dtCollegeInfo.Rows

            Me.gridGeneralInfo.SetText(6, 3, drCollegeinfo("Collegetradename").ToString)
            ' 0 means unanswered for both province and MIS system, so those cells are left blank
            ' rather than showing 0.
            If drCollegeinfo("ProvinceCD").ToString <> "0" Then
                Me.gridGeneralInfo.SetText(15, 4, drCollegeinfo("ProvinceCD").ToString)
            End If
            Me.gridGeneralInfo.SetText(8, 8, drCollegeinfo("Postal_box").ToString)
            Me.gridGeneralInfo.SetText(8, 9, drCollegeinfo("Postal_bag").ToString)
            Me.gridGeneralInfo.SetText(8, 10, drCollegeinfo("Postal_office").ToString)
            Me.gridGeneralInfo.SetText(8, 11, drCollegeinfo("Postal_city").ToString)
            Me.gridGeneralInfo.SetText(14, 11, drCollegeinfo("Postal_Code").ToString)
            Me.gridGeneralInfo.SetText(8, 13, drCollegeinfo("Physical_Building").ToString)
            If Not IsDBNull(drCollegeinfo("physical_street")) Then
                ' Splits the stored "number street" text at the first space. For "12 Main Road"
                ' (length 12) the space is at index 2 and the name length is 10, so the number is
                ' the first 2 characters, "12", and the name is the 9 characters from index 3,
                ' "Main Road". With no space, IndexOf gives -1, the number is empty and the whole
                ' text becomes the name. A leading space, as saved when the number was blank, also
                ' yields an empty number.
                streetIndex = drCollegeinfo("physical_street").ToString.IndexOf(" ")
                streetNameLength = drCollegeinfo("physical_street").ToString.Length - streetIndex
                valueLength = drCollegeinfo("physical_street").ToString.Length
                streetNumber = drCollegeinfo("physical_street").ToString.Substring(0, Math.Max(0, valueLength - streetNameLength))
                streetName = drCollegeinfo("physical_street").ToString.Substring(streetIndex + 1, streetNameLength - 1)

                Me.gridGeneralInfo.SetText(8, 14, streetNumber)
                Me.gridGeneralInfo.SetText(8, 15, streetName)
            End If

            Me.gridGeneralInfo.SetText(8, 16, drCollegeinfo("Physical_City").ToString)
            Me.gridGeneralInfo.SetText(14, 16, drCollegeinfo("Physical_Code").ToString)
            Me.gridGeneralInfo.SetText(8, 17, drCollegeinfo("municipalarea").ToString)
            Me.gridGeneralInfo.SetText(8, 18, drCollegeinfo("telephone").ToString)
            Me.gridGeneralInfo.SetText(14, 18, drCollegeinfo("facsimile").ToString)
            Me.gridGeneralInfo.SetText(8, 20, drCollegeinfo("Telephone2").ToString)
            Me.gridGeneralInfo.SetText(8, 22, drCollegeinfo("email").ToString)
            Me.gridGeneralInfo.SetText(8, 21, drCollegeinfo("website").ToString)
            Me.gridGeneralInfo.SetText(8, 23, drCollegeinfo("Manager").ToString)
            Me.gridGeneralInfo.SetText(8, 24, drCollegeinfo("Cellphone").ToString)
            Me.gridGeneralInfo.SetText(14, 24, drCollegeinfo("Telephone3").ToString)
            Me.gridGeneralInfo.SetText(8, 25, drCollegeinfo("Fax1").ToString)
            Me.gridGeneralInfo.SetText(8, 26, drCollegeinfo("Email1").ToString)
            If drCollegeinfo("MISSystem").ToString <> "0" Then
                Me.gridGeneralInfo.SetText(14, 27, drCollegeinfo("MISSystem").ToString)
            End If
            Me.gridGeneralInfo.SetText(10, 28, drCollegeinfo("MISManagerName").ToString)
            Me.gridGeneralInfo.SetText(8, 29, drCollegeinfo("MIStelephone").ToString)
            Me.gridGeneralInfo.SetText(14, 29, drCollegeinfo("MISfacsimile").ToString)
            Me.gridGeneralInfo.SetText(8, 30, drCollegeinfo("MISemail").ToString)
            Me.gridGeneralInfo.SetText(8, 32, drCollegeinfo("GISLongitude").ToString)
            Me.gridGeneralInfo.SetText(8, 33, drCollegeinfo("GISLAtitude").ToString)

            Me.gridGeneralInfo.SetText(12, 34, drCollegeinfo("collegetype").ToString)

            Me.gridGeneralInfo.SetText(14, 25, drCollegeinfo("Cellphone1").ToString)
        Next

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' Same unsaved-data check as cmdMainMenu_Click, then moves on to the staff information
        ' form.
        If Me.cmdSave.BackColor = Color.Yellow Then
            If Not ShowQuestion("You have NOT saved your data" & vbNewLine _
                    & "Are you sure you want to continue without saving?", "Data has NOT been Saved") Then Exit Sub
        End If
        frmStaffInformation.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmGeneralInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with gStatus at 0 calls setStatus and ends the whole application. Any other
        ' value only calls resetStatus, so a form just shown by a navigation button is not closed
        ' along with this one.
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub

    Private Sub gridGeneralInfo_EditChange(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent)
        Me.cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub cmdPrintPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPage.Click
        ' Prints the whole sheet under a header naming the college and its EMIS number. The margin
        ' values are passed to the grid control as given.
        Me.gridGeneralInfo.PrintHeader = "TVET College " & gCollegeName & ": " & gCollegeEMIS.ToString
        Me.gridGeneralInfo.PrintMarginTop = 530
        Me.gridGeneralInfo.PrintMarginLeft = 490
        Me.gridGeneralInfo.PrintSheet()
    End Sub

    Private Sub gridGeneralInfo_EditChange_1(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_EditChangeEvent) Handles gridGeneralInfo.EditChange
        ' Any edit typed into the grid marks the data unsaved.
        Me.cmdSave.BackColor = Color.Yellow
    End Sub

    Private Sub gridGeneralInfo_ClickEvent(ByVal sender As System.Object, ByVal e As AxFPSpread._DSpreadEvents_ClickEvent) Handles gridGeneralInfo.ClickEvent
        Dim Col As Integer
        Dim row As Integer
        ' Uses the grid's active cell rather than the click event's arguments to locate the click.
        row = Me.gridGeneralInfo.ActiveRow
        Col = Me.gridGeneralInfo.ActiveCol
        ' Clicks in rows 37 to 40 of the tick columns also mark the data unsaved, which covers
        ' every cell SaveSETA reads.
        If row = 37 Or row = 38 Or row = 39 Or row = 40 Then
            If Col = 3 Or Col = 5 Or Col = 8 Or Col = 11 Or Col = 13 Or Col = 15 Then
                Me.cmdSave.BackColor = Color.Yellow
            End If
        End If
    End Sub
End Class
