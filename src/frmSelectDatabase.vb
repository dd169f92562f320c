''' <summary>
''' Startup form where the user picks the Access database to work in: a new one, one from the local
''' database folder, or a file chosen elsewhere. On load it starts an update check, removes language
''' folders beside the executable, shows the survey dates, makes sure the database folder exists and
''' lists the .mdb files in it. Continue sets the shared CurrentDatabase, probes it with a query on
''' tbl_GeneralCollegeInformation, and then opens the site menu if a row with campusnumber 0 exists,
''' or the college selection form if not. The three check boxes clear each other through their
''' CheckedChanged handlers.
''' </summary>
Public Class frmSelectDatabase

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Call ExitApplication()
    End Sub

    Private Sub chkNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNew.CheckedChanged
        ' In a single-line If, both statements after Then are conditional, so checking this box
        ' clears the other two. Unchecking clears nothing, so all three can be unchecked, and
        ' cmdContinue answers that case with a prompt.
        If chkNew.Checked Then chkExisting.Checked = False : chkNetwork.Checked = False
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        If Windows.Forms.DialogResult.OK = OpenFileDialog1.ShowDialog Then
            txtPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Fills lstFiles with the base names of the .mdb files directly inside DatabasePath.
    ''' cmdContinue appends ".mdb" again to rebuild the path. The suffix test is case-sensitive, so
    ''' "X.MDB" is not listed.
    ''' </summary>
    Private Sub LoadDatabaseNames()
        Dim di As System.IO.DirectoryInfo = New IO.DirectoryInfo(DatabasePath)
        Dim diar1 As IO.FileInfo() = di.GetFiles()
        Dim dra As IO.FileInfo
        Dim count As Integer = 0

        Dim s As String = ""
        For Each dra In diar1
            s = dra.Name
            'show only databases 
            If s.EndsWith(".mdb") Then '.mdb only 
                'strip .mdb extension
                s = s.Substring(0, s.Length - 4)
                ' For example, "Campus.mdb" loses its last four characters and is added as
                ' "Campus".
                lstFiles.Items.Add(s)
                count = count + 1
            End If
        Next

        ' With no databases found, the existing option and its list are disabled, so only the
        ' other two options remain.
        If count = 0 Then
            chkExisting.Enabled = False
            lstFiles.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs before LoadDatabaseNames, because GetFiles on a missing folder would throw. If creation
    ''' fails, the error is logged and shown and then rethrown, so the Load handler stops before
    ''' listing files.
    ''' </summary>
    Private Sub CheckDirectory()
        If (Not System.IO.Directory.Exists(DatabasePath)) Then
            Try
                System.IO.Directory.CreateDirectory(DatabasePath)
            Catch ex As Exception
                LogError(ex, "")
                ShowError("The application has experienced an ERROR." & vbNewLine & _
                  "It failed to create " & DatabasePath & vbNewLine & _
                  "Check the log file for details.", "Error Message")
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The steps run in this order: update check, language folder cleanup, intro text, folder
    ''' creation, and only then the file listing that needs the folder.
    ''' </summary>
    Private Sub frmSelectDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckForUpdate()
        DeleteLanguageFolders()
        Dim txt As String = "This survey capture tool is for the " & gYear & " data for Private TVET colleges. The survey data must be" & vbNewLine & _
                            "captured for the full year from 3 January to 16 October " & gYear & ". Colleges have from 16 October to" & vbNewLine & _
                            "21 November " & gYear & " to complete the survey and return their data to the PRIRIFEN. All data must be" & vbNewLine & _
                            "submitted by 21 November " & gYear & "."
        Label1.Text = txt
        Call CheckDirectory()
        Call LoadDatabaseNames()
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click

        Me.Cursor = Cursors.Default

        If chkNew.Checked = True Then
            Me.Cursor = Cursors.Default
            frmDatabase.Show()
            Me.Hide()
        ElseIf chkExisting.Checked = True Then
            Me.Cursor = Cursors.WaitCursor
            ' When nothing is selected, SelectedItem is Nothing, which VB compares as equal to an
            ' empty string, so the prompt branch runs.
            If lstFiles.SelectedItem <> "" Then
                ' For example, DatabasePath "C:\Data" and the item "Campus" give
                ' "C:\Data\Campus.mdb".
                CurrentDatabase = DatabasePath & "\" & lstFiles.SelectedItem & ".mdb"
            Else
                Me.Cursor = Cursors.Default
                ShowMessage("Please select a database.", "User Message")
                Exit Sub
            End If
            'need to check that selected database is the right one for 2013
            If Testdatabase() = False Then
                ' CurrentDatabase is cleared on failure, so a rejected path is not left in the
                ' shared state.
                Me.Cursor = Cursors.Default
                Call ShowMessage("The database you have selected is not the correct 2013 TVET database or it no longer exists.", "User Message")
                CurrentDatabase = ""
                Exit Sub
            End If

            If CollegeExists() Then
                frmSiteMenu.Show()
                Me.Hide()
            Else
                frmSelectCollege.Show()
                Me.Hide()
            End If
        ElseIf chkNetwork.Checked = True Then
            Me.Cursor = Cursors.WaitCursor
            ' The typed or browsed path is only trimmed. Whether it is usable is decided solely by
            ' Testdatabase below.
            CurrentDatabase = Trim(txtPath.Text)
            'need to check that selected database is the right one for 2013
            If Testdatabase() = False Then
                Me.Cursor = Cursors.Default
                Call ShowMessage("The database you have selected is not the correct 2013 TVET database or it no longer exists.", "User Message")
                CurrentDatabase = ""
                Exit Sub
            End If
            If CollegeExists() Then
                Me.Cursor = Cursors.Default
                frmSiteMenu.Show()
                Me.Hide()
            Else
                Me.Cursor = Cursors.Default
                frmSelectCollege.Show()
                Me.Hide()
            End If
            Me.Cursor = Cursors.Default
            Me.Hide()
        Else
            Me.Cursor = Cursors.Default
            Call ShowMessage("Please select a database.", "User Message")
        End If

    End Sub

    ''' <summary>
    ''' Any exception from the probe query counts as a wrong or missing database. The rows returned
    ''' are not used, only whether the query succeeds.
    ''' </summary>
    Private Function Testdatabase() As Boolean
        Dim data As DataTable = New DataTable
        Try
            data = ExecuteResultQuery("SELECT * FROM tbl_GeneralCollegeInformation")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Function CollegeExists() As Boolean
        ' Only rows with campusnumber 0 are read. If several match, the last row's values remain
        ' in gCollegeEMIS and gCollegeName. CInt throws if collegeemisnumber is empty or not
        ' numeric.
        Dim temp As DataTable = ExecuteResultQuery("SELECT * FROM tbl_GeneralCollegeInformation WHERE [campusnumber] = 0")
        If temp.Rows.Count = 0 Then
            Return False
        Else
            For Each row As DataRow In temp.Rows
                gCollegeEMIS = CInt(row.Item("collegeemisnumber").ToString)
                gCollegeName = row.Item("collegename").ToString
            Next
            Return True
        End If
    End Function

    Private Sub cmdDisclaimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisclaimer.Click
        frmAbout.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmSelectEducator.Show()
        Me.Hide()
    End Sub

    Private Sub chkNetwork_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNetwork.CheckedChanged
        If chkNetwork.Checked Then chkNew.Checked = False : chkExisting.Checked = False
    End Sub

    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged
        ' Highlights Continue once a database is picked from the list.
        cmdContinue.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Clicking the path box opens the same file picker as cmdBrowse, replacing the text only when
    ''' the dialog returns OK.
    ''' </summary>
    Private Sub txtPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        If Windows.Forms.DialogResult.OK = OpenFileDialog1.ShowDialog Then
            txtPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub chkExisting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExisting.CheckedChanged
        If chkExisting.Checked Then chkNetwork.Checked = False : chkNew.Checked = False
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmGeneralInformation.Show()
    End Sub

    Private Sub CheckForUpdate()
        ' Starts the AutoUpdater.NET check against the XML feed at this address, before the rest
        ' of the form setup runs.
        AutoUpdaterDotNET.AutoUpdater.Start("https://updates.example/Downloads/TVETPrivateSurvey2014.xml")
    End Sub

    Private Sub DeleteLanguageFolders()
        ' Each entry begins with a backslash so it can be appended directly to
        ' Application.StartupPath. Each folder is deleted recursively, and a failure is logged and
        ' reported for that folder before the loop moves on.
        Dim lFolders As List(Of String) = New List(Of String) From {"\da", "\de", "\es", "\fr", "\it-IT", "\nl", "\pl", "\ru", "\sv"}

        Dim languageFolder As String = String.Empty
        For Each folder As String In lFolders
            languageFolder = Application.StartupPath & folder
            If (System.IO.Directory.Exists(languageFolder)) Then
                Try
                    System.IO.Directory.Delete(languageFolder, True)
                Catch ex As Exception
                    LogError(ex, "")
                    MsgBox("Could not delete language folders")
                End Try
            End If
        Next
    End Sub
End Class
