Public Class frmSelectCollege

    Dim colleges As DataTable

    Private Sub frmSelectCollege_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        colleges = ExecuteResultQuery("SELECT CollegeEmisNumber, CollegeName FROM lst_colleges ORDER BY CollegeName")
        For Each row As DataRow In colleges.Rows
            lstColleges.Items.Add(row("CollegeName").ToString & "   (EMIS " & row("CollegeEmisNumber").ToString & ")")
        Next
    End Sub

    ''' <summary>
    ''' The chosen college gets its campus-0 row, as frmAddCollege writes it, so that the next
    ''' start finds it and opens the site list straight away.
    ''' </summary>
    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        If lstColleges.SelectedIndex = -1 Then
            ShowMessage("Please select your college from the list.", "User Message")
            Exit Sub
        End If
        Dim row As DataRow = colleges.Rows(lstColleges.SelectedIndex)
        gCollegeEMIS = CInt(row("CollegeEmisNumber"))
        gCollegeName = row("CollegeName").ToString
        ExecuteNonResultQuery("insert into tbl_GeneralCollegeInformation(CollegeEmisNumber, Collegename)VALUES(?, ?)", gCollegeEMIS, gCollegeName)

        frmSiteMenu.Show()
        setStatus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Add College is a dialog over the list: closing it comes back here. A college added there
    ''' has shown the site list, and the list closes.
    ''' </summary>
    Private Sub cmdAddCollege_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddCollege.Click
        frmAddCollege.ShowDialog()
        If IsDisposed Then
            ' The dialog's Exit has closed every form, this one too; under Mono that ends only
            ' the dialog's message loop, so the program ends here.
            End
        ElseIf Application.OpenForms.OfType(Of frmSiteMenu)().Any() Then
            setStatus()
            Me.Close()
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ExitApplication()
    End Sub

    Private Sub frmSelectCollege_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub
End Class
