<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdGeneralInformation = New System.Windows.Forms.Button()
        Me.cmdStaff = New System.Windows.Forms.Button()
        Me.cmdStudentTotals = New System.Windows.Forms.Button()
        Me.cmdRegistrations = New System.Windows.Forms.Button()
        Me.cmdOccQ = New System.Windows.Forms.Button()
        Me.cmdReport191N1 = New System.Windows.Forms.Button()
        Me.cmdReport191N4 = New System.Windows.Forms.Button()
        Me.cmdNCV = New System.Windows.Forms.Button()
        Me.cmdNSC = New System.Windows.Forms.Button()
        Me.cmdAge = New System.Windows.Forms.Button()
        Me.cmdSNE = New System.Windows.Forms.Button()
        Me.cmdAnnexure = New System.Windows.Forms.Button()
        Me.cmdPersonnel = New System.Windows.Forms.Button()
        Me.cmdSites = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdGeneralInformation)
        Me.GroupBox1.Controls.Add(Me.cmdStaff)
        Me.GroupBox1.Controls.Add(Me.cmdStudentTotals)
        Me.GroupBox1.Controls.Add(Me.cmdRegistrations)
        Me.GroupBox1.Controls.Add(Me.cmdOccQ)
        Me.GroupBox1.Controls.Add(Me.cmdReport191N1)
        Me.GroupBox1.Controls.Add(Me.cmdReport191N4)
        Me.GroupBox1.Controls.Add(Me.cmdNCV)
        Me.GroupBox1.Controls.Add(Me.cmdNSC)
        Me.GroupBox1.Controls.Add(Me.cmdAge)
        Me.GroupBox1.Controls.Add(Me.cmdSNE)
        Me.GroupBox1.Controls.Add(Me.cmdAnnexure)
        Me.GroupBox1.Controls.Add(Me.cmdPersonnel)
        Me.GroupBox1.Controls.Add(Me.cmdSites)
        Me.GroupBox1.Controls.Add(Me.cmdExit)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 260)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sections of the survey"
        '
        'cmdGeneralInformation
        '
        Me.cmdGeneralInformation.Location = New System.Drawing.Point(12, 22)
        Me.cmdGeneralInformation.Name = "cmdGeneralInformation"
        Me.cmdGeneralInformation.Size = New System.Drawing.Size(210, 23)
        Me.cmdGeneralInformation.TabIndex = 0
        Me.cmdGeneralInformation.Text = "General information"
        Me.cmdGeneralInformation.UseVisualStyleBackColor = True
        '
        'cmdStaff
        '
        Me.cmdStaff.Location = New System.Drawing.Point(12, 51)
        Me.cmdStaff.Name = "cmdStaff"
        Me.cmdStaff.Size = New System.Drawing.Size(210, 23)
        Me.cmdStaff.TabIndex = 1
        Me.cmdStaff.Text = "Staff"
        Me.cmdStaff.UseVisualStyleBackColor = True
        '
        'cmdStudentTotals
        '
        Me.cmdStudentTotals.Location = New System.Drawing.Point(12, 80)
        Me.cmdStudentTotals.Name = "cmdStudentTotals"
        Me.cmdStudentTotals.Size = New System.Drawing.Size(210, 23)
        Me.cmdStudentTotals.TabIndex = 2
        Me.cmdStudentTotals.Text = "Student totals"
        Me.cmdStudentTotals.UseVisualStyleBackColor = True
        '
        'cmdRegistrations
        '
        Me.cmdRegistrations.Location = New System.Drawing.Point(12, 109)
        Me.cmdRegistrations.Name = "cmdRegistrations"
        Me.cmdRegistrations.Size = New System.Drawing.Size(210, 23)
        Me.cmdRegistrations.TabIndex = 3
        Me.cmdRegistrations.Text = "Registrations"
        Me.cmdRegistrations.UseVisualStyleBackColor = True
        '
        'cmdOccQ
        '
        Me.cmdOccQ.Location = New System.Drawing.Point(12, 138)
        Me.cmdOccQ.Name = "cmdOccQ"
        Me.cmdOccQ.Size = New System.Drawing.Size(210, 23)
        Me.cmdOccQ.TabIndex = 4
        Me.cmdOccQ.Text = "Occupational qualifications"
        Me.cmdOccQ.UseVisualStyleBackColor = True
        '
        'cmdReport191N1
        '
        Me.cmdReport191N1.Location = New System.Drawing.Point(12, 167)
        Me.cmdReport191N1.Name = "cmdReport191N1"
        Me.cmdReport191N1.Size = New System.Drawing.Size(210, 23)
        Me.cmdReport191N1.TabIndex = 5
        Me.cmdReport191N1.Text = "Report 191 N1-N3"
        Me.cmdReport191N1.UseVisualStyleBackColor = True
        '
        'cmdReport191N4
        '
        Me.cmdReport191N4.Location = New System.Drawing.Point(12, 196)
        Me.cmdReport191N4.Name = "cmdReport191N4"
        Me.cmdReport191N4.Size = New System.Drawing.Size(210, 23)
        Me.cmdReport191N4.TabIndex = 6
        Me.cmdReport191N4.Text = "Report 191 N4-N6"
        Me.cmdReport191N4.UseVisualStyleBackColor = True
        '
        'cmdNCV
        '
        Me.cmdNCV.Location = New System.Drawing.Point(12, 225)
        Me.cmdNCV.Name = "cmdNCV"
        Me.cmdNCV.Size = New System.Drawing.Size(210, 23)
        Me.cmdNCV.TabIndex = 7
        Me.cmdNCV.Text = "NC(V)"
        Me.cmdNCV.UseVisualStyleBackColor = True
        '
        'cmdNSC
        '
        Me.cmdNSC.Location = New System.Drawing.Point(238, 22)
        Me.cmdNSC.Name = "cmdNSC"
        Me.cmdNSC.Size = New System.Drawing.Size(210, 23)
        Me.cmdNSC.TabIndex = 8
        Me.cmdNSC.Text = "NSC and short courses"
        Me.cmdNSC.UseVisualStyleBackColor = True
        '
        'cmdAge
        '
        Me.cmdAge.Location = New System.Drawing.Point(238, 51)
        Me.cmdAge.Name = "cmdAge"
        Me.cmdAge.Size = New System.Drawing.Size(210, 23)
        Me.cmdAge.TabIndex = 9
        Me.cmdAge.Text = "Students by age"
        Me.cmdAge.UseVisualStyleBackColor = True
        '
        'cmdSNE
        '
        Me.cmdSNE.Location = New System.Drawing.Point(238, 80)
        Me.cmdSNE.Name = "cmdSNE"
        Me.cmdSNE.Size = New System.Drawing.Size(210, 23)
        Me.cmdSNE.TabIndex = 10
        Me.cmdSNE.Text = "Special needs"
        Me.cmdSNE.UseVisualStyleBackColor = True
        '
        'cmdAnnexure
        '
        Me.cmdAnnexure.Location = New System.Drawing.Point(238, 109)
        Me.cmdAnnexure.Name = "cmdAnnexure"
        Me.cmdAnnexure.Size = New System.Drawing.Size(210, 23)
        Me.cmdAnnexure.TabIndex = 11
        Me.cmdAnnexure.Text = "Annexure A"
        Me.cmdAnnexure.UseVisualStyleBackColor = True
        '
        'cmdPersonnel
        '
        Me.cmdPersonnel.Location = New System.Drawing.Point(238, 138)
        Me.cmdPersonnel.Name = "cmdPersonnel"
        Me.cmdPersonnel.Size = New System.Drawing.Size(210, 23)
        Me.cmdPersonnel.TabIndex = 12
        Me.cmdPersonnel.Text = "Personnel"
        Me.cmdPersonnel.UseVisualStyleBackColor = True
        '
        'cmdSites
        '
        Me.cmdSites.Location = New System.Drawing.Point(238, 167)
        Me.cmdSites.Name = "cmdSites"
        Me.cmdSites.Size = New System.Drawing.Size(210, 23)
        Me.cmdSites.TabIndex = 13
        Me.cmdSites.Text = "Site list"
        Me.cmdSites.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(238, 196)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(210, 23)
        Me.cmdExit.TabIndex = 14
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'frmMainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 284)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMainMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Main Menu"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdGeneralInformation As System.Windows.Forms.Button
    Friend WithEvents cmdStaff As System.Windows.Forms.Button
    Friend WithEvents cmdStudentTotals As System.Windows.Forms.Button
    Friend WithEvents cmdRegistrations As System.Windows.Forms.Button
    Friend WithEvents cmdOccQ As System.Windows.Forms.Button
    Friend WithEvents cmdReport191N1 As System.Windows.Forms.Button
    Friend WithEvents cmdReport191N4 As System.Windows.Forms.Button
    Friend WithEvents cmdNCV As System.Windows.Forms.Button
    Friend WithEvents cmdNSC As System.Windows.Forms.Button
    Friend WithEvents cmdAge As System.Windows.Forms.Button
    Friend WithEvents cmdSNE As System.Windows.Forms.Button
    Friend WithEvents cmdAnnexure As System.Windows.Forms.Button
    Friend WithEvents cmdPersonnel As System.Windows.Forms.Button
    Friend WithEvents cmdSites As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
End Class
