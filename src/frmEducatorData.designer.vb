<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEducatorData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEducatorData))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdStaffList = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.EducatorDetails = New System.Windows.Forms.GroupBox()
        Me.AxvaSpread1 = New AxFPSpread.AxvaSpread()
        Me.cmdQualifications = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grid = New AxFPSpread.AxvaSpread()
        Me.GroupBox1.SuspendLayout()
        Me.EducatorDetails.SuspendLayout()
        CType(Me.AxvaSpread1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmdPrint)
        Me.GroupBox1.Controls.Add(Me.cmdStaffList)
        Me.GroupBox1.Controls.Add(Me.cmdSave)
        Me.GroupBox1.Location = New System.Drawing.Point(710, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(127, 527)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 206)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 91)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "TAB button to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "move between" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "controls" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ENTER to move" & Global.Microsoft.VisualBasic.ChrW(32) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "between cells on" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "grids"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(22, 158)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(88, 23)
        Me.cmdPrint.TabIndex = 2
        Me.cmdPrint.Text = "P&rint Page"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdStaffList
        '
        Me.cmdStaffList.Location = New System.Drawing.Point(22, 71)
        Me.cmdStaffList.Name = "cmdStaffList"
        Me.cmdStaffList.Size = New System.Drawing.Size(88, 23)
        Me.cmdStaffList.TabIndex = 1
        Me.cmdStaffList.Text = "Staff &List"
        Me.cmdStaffList.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(22, 28)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(88, 23)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'EducatorDetails
        '
        Me.EducatorDetails.Controls.Add(Me.AxvaSpread1)
        Me.EducatorDetails.Controls.Add(Me.cmdQualifications)
        Me.EducatorDetails.Controls.Add(Me.Label4)
        Me.EducatorDetails.Controls.Add(Me.Label3)
        Me.EducatorDetails.Controls.Add(Me.Label2)
        Me.EducatorDetails.Controls.Add(Me.grid)
        Me.EducatorDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EducatorDetails.ForeColor = System.Drawing.Color.Black
        Me.EducatorDetails.Location = New System.Drawing.Point(12, 12)
        Me.EducatorDetails.Name = "EducatorDetails"
        Me.EducatorDetails.Size = New System.Drawing.Size(692, 527)
        Me.EducatorDetails.TabIndex = 1
        Me.EducatorDetails.TabStop = False
        Me.EducatorDetails.Text = "StaffDetails"
        '
        'AxvaSpread1
        '
        Me.AxvaSpread1.Location = New System.Drawing.Point(17, 340)
        Me.AxvaSpread1.Name = "AxvaSpread1"
        Me.AxvaSpread1.OcxState = CType(resources.GetObject("AxvaSpread1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxvaSpread1.Size = New System.Drawing.Size(662, 101)
        Me.AxvaSpread1.TabIndex = 5
        '
        'cmdQualifications
        '
        Me.cmdQualifications.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQualifications.Location = New System.Drawing.Point(439, 495)
        Me.cmdQualifications.Name = "cmdQualifications"
        Me.cmdQualifications.Size = New System.Drawing.Size(180, 23)
        Me.cmdQualifications.TabIndex = 4
        Me.cmdQualifications.Text = "Lecturer Qualifications"
        Me.cmdQualifications.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 479)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(432, 26)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "If the staff member is a lecturer, please complete the Lecturer Qualification" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "section"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(11, 461)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(410, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please SAVE your data before completing the qualifications information"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 444)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(474, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Corrections to the ID or Passport number can only be made on the Staff List Page."
        '
        'grid
        '
        Me.grid.Location = New System.Drawing.Point(16, 24)
        Me.grid.Name = "grid"
        Me.grid.OcxState = CType(resources.GetObject("grid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grid.Size = New System.Drawing.Size(662, 309)
        Me.grid.TabIndex = 0
        '
        'frmEducatorData
        '
        Me.AcceptButton = Me.cmdQualifications
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(854, 546)
        Me.Controls.Add(Me.EducatorDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEducatorData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "3. PERSONNEL DATA"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.EducatorDetails.ResumeLayout(False)
        Me.EducatorDetails.PerformLayout()
        CType(Me.AxvaSpread1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdStaffList As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents EducatorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents cmdQualifications As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grid As AxFPSpread.AxvaSpread
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AxvaSpread1 As AxFPSpread.AxvaSpread
End Class
