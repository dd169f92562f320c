''' <summary>
''' The form lets a user register a new college by its EMIS number and name, prefilling the year
''' from gYear. Each edit of the EMIS box strips dots and commas and tests that what remains parses
''' as an Integer. On Continue it rejects blank fields and numbers already in lst_colleges.
''' Otherwise it stores the trimmed values in gCollegeEMIS and gCollegeName, inserts them into
''' tbl_GeneralCollegeInformation and lst_colleges, opens frmSiteMenu and closes.
''' </summary>
Public Class frmAddCollege
    Private Sub frmAddCollege_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = System.Windows.Forms.Cursors.Default
        txtYear.Text = gYear

    End Sub

    Private Sub txtCollegeEMIS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCollegeEMIS.TextChanged
        Try
            If Not txtCollegeEMIS.Text = "" Then
                txtCollegeEMIS.Text = txtCollegeEMIS.Text.Replace(".", "")
                txtCollegeEMIS.Text = txtCollegeEMIS.Text.Replace(",", "")
                Dim EMISNumber As Integer

                ' The value is never used; CInt only checks the text, so "1.234" becomes 1234 and
                ' passes, while "12a" or a number past the Integer range lands in the Catch.
                EMISNumber = CInt(txtCollegeEMIS.Text)
            End If

        Catch ex As Exception
            ShowMessage("Only numbers can be entered", "User Message")
            ' Clearing fires TextChanged again with empty text, which the If skips.
            txtCollegeEMIS.Clear()
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ExitApplication()
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If txtCollegeEMIS.Text = "" Or txtCollegeName.Text = "" Then
            ShowMessage("You must enter both EMIS number and the Name of your college before you can continue.", "User Message")

        Else

            Dim dt As DataTable = ExecuteResultQuery("Select collegeemisnumber from lst_colleges where collegeemisnumber = " & CInt(txtCollegeEMIS.Text))

            ' Any returned row means the number is already registered, so neither insert runs.
            If Not dt.Rows.Count = 0 Then
                ShowMessage("This EMIS number already exists in the database. Please select your college from the list or enter the correct EMIS number.", "User Message")
            Else

                gCollegeEMIS = CInt(CDbl(Trim(txtCollegeEMIS.Text)))
                gCollegeName = Trim(txtCollegeName.Text)

                'Insert new college information into the general information database table 
                ExecuteNonResultQuery("insert into tbl_GeneralCollegeInformation(CollegeEmisNumber, Collegename)VALUES(" & gCollegeEMIS & ", '" & safesql(gCollegeName) & "')")

                'Insert new college information into the list_colleges database table
                ExecuteNonResultQuery("insert into lst_colleges(CollegeEmisNumber, Collegename)VALUES(" & gCollegeEMIS & ", '" & safesql(gCollegeName) & "')")

                frmSiteMenu.Show()
                Close()
            End If
        End If
        ' This reset runs on every path, including after Close on success.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
End Class
