''' <summary>
''' Serves as the hub between the survey's pages: on load its title names the college and campus
''' held in gCollegeName and gCampusName, and each section button hands its page to OpenPage. Every
''' page switch takes the same three steps, in order: show the next page, call setStatus, then
''' Close. FormClosing decides by the shared gStatus alone: at 0 it calls setStatus and ends the
''' application with Application.Exit, otherwise it calls resetStatus and the program carries on
''' with the page now shown. Exit leaves through ExitApplication rather than Close.
''' </summary>
Public Class frmMainMenu

    Private Sub frmMainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Main Menu: " & gCollegeName & " - " & gCampusName
    End Sub

    ''' <summary>
    ''' Opens a section's page the way the pages open each other: setStatus before Close lets
    ''' FormClosing take the resetStatus path instead of ending the application.
    ''' </summary>
    Private Sub OpenPage(ByVal page As Form)
        page.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub cmdGeneralInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGeneralInformation.Click
        OpenPage(frmGeneralInformation)
    End Sub

    Private Sub cmdStaff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStaff.Click
        OpenPage(frmStaffInformation)
    End Sub

    Private Sub cmdStudentTotals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStudentTotals.Click
        OpenPage(frmStudentTotals)
    End Sub

    Private Sub cmdRegistrations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegistrations.Click
        OpenPage(frmStudentReg)
    End Sub

    Private Sub cmdOccQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOccQ.Click
        OpenPage(frmOccQ)
    End Sub

    Private Sub cmdReport191N1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport191N1.Click
        OpenPage(frmStudentRegistration4)
    End Sub

    Private Sub cmdReport191N4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport191N4.Click
        OpenPage(frmLearnerInformationn)
    End Sub

    Private Sub cmdNCV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNCV.Click
        OpenPage(frmLearnerInformation2)
    End Sub

    Private Sub cmdNSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNSC.Click
        OpenPage(frmStudentEnrolment)
    End Sub

    Private Sub cmdAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAge.Click
        OpenPage(frmLearnerInformation3)
    End Sub

    Private Sub cmdSNE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSNE.Click
        OpenPage(frmSNELearners)
    End Sub

    Private Sub cmdAnnexure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnexure.Click
        OpenPage(frmAnnexure)
    End Sub

    Private Sub cmdPersonnel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPersonnel.Click
        OpenPage(frmSelectEducator)
    End Sub

    Private Sub cmdSites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSites.Click
        OpenPage(frmSiteMenu)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ExitApplication()
    End Sub

    Private Sub frmMainMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub
End Class
