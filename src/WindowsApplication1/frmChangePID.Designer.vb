Namespace WindowsApplication1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePID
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePID))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPCF = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNewPID = New System.Windows.Forms.TextBox()
        Me.txtFolderName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.txtOldPID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnChangePID = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.chkDescription = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNewPCFName = New System.Windows.Forms.TextBox()
        Me.txtNewFolderName = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.btnPCF = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "PCF File:"
        '
        'txtPCF
        '
        Me.txtPCF.Enabled = False
        Me.txtPCF.Location = New System.Drawing.Point(113, 31)
        Me.txtPCF.Name = "txtPCF"
        Me.txtPCF.Size = New System.Drawing.Size(452, 20)
        Me.txtPCF.TabIndex = 15
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(220, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "New PID Number:"
        '
        'txtNewPID
        '
        Me.txtNewPID.Location = New System.Drawing.Point(320, 83)
        Me.txtNewPID.MaxLength = 6
        Me.txtNewPID.Name = "txtNewPID"
        Me.txtNewPID.Size = New System.Drawing.Size(90, 20)
        Me.txtNewPID.TabIndex = 18
        '
        'txtFolderName
        '
        Me.txtFolderName.Enabled = False
        Me.txtFolderName.Location = New System.Drawing.Point(113, 57)
        Me.txtFolderName.Name = "txtFolderName"
        Me.txtFolderName.Size = New System.Drawing.Size(452, 20)
        Me.txtFolderName.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Project PID Folder:"
        '
        'txtOldPID
        '
        Me.txtOldPID.Enabled = False
        Me.txtOldPID.Location = New System.Drawing.Point(112, 83)
        Me.txtOldPID.MaxLength = 6
        Me.txtOldPID.Name = "txtOldPID"
        Me.txtOldPID.Size = New System.Drawing.Size(90, 20)
        Me.txtOldPID.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Old PID Number:"
        '
        'btnChangePID
        '
        Me.btnChangePID.Location = New System.Drawing.Point(445, 187)
        Me.btnChangePID.Name = "btnChangePID"
        Me.btnChangePID.Size = New System.Drawing.Size(151, 23)
        Me.btnChangePID.TabIndex = 24
        Me.btnChangePID.Text = "Change PID"
        Me.btnChangePID.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(9, 185)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(43, 13)
        Me.lblStatus.TabIndex = 25
        Me.lblStatus.Text = "Status: "
        Me.lblStatus.Visible = False
        '
        'chkDescription
        '
        Me.chkDescription.AutoSize = True
        Me.chkDescription.Enabled = False
        Me.chkDescription.Location = New System.Drawing.Point(14, 109)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.Size = New System.Drawing.Size(122, 17)
        Me.chkDescription.TabIndex = 26
        Me.chkDescription.Text = "Remove Description"
        Me.chkDescription.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "New PCF Name:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "New Folder Name:"
        '
        'txtNewPCFName
        '
        Me.txtNewPCFName.Enabled = False
        Me.txtNewPCFName.Location = New System.Drawing.Point(113, 131)
        Me.txtNewPCFName.Name = "txtNewPCFName"
        Me.txtNewPCFName.Size = New System.Drawing.Size(483, 20)
        Me.txtNewPCFName.TabIndex = 31
        Me.txtNewPCFName.Text = "txtNewPCFName"
        '
        'txtNewFolderName
        '
        Me.txtNewFolderName.Enabled = False
        Me.txtNewFolderName.Location = New System.Drawing.Point(113, 157)
        Me.txtNewFolderName.Name = "txtNewFolderName"
        Me.txtNewFolderName.Size = New System.Drawing.Size(483, 20)
        Me.txtNewFolderName.TabIndex = 32
        Me.txtNewFolderName.Text = "txtNewFolderName"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(608, 24)
        Me.MenuStrip1.TabIndex = 34
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.HelpToolStripMenuItem1.Text = "Instructions"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'btnFolder
        '
        Me.btnFolder.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnFolder.Location = New System.Drawing.Point(571, 54)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(25, 25)
        Me.btnFolder.TabIndex = 21
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'btnPCF
        '
        Me.btnPCF.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnPCF.Location = New System.Drawing.Point(571, 26)
        Me.btnPCF.Name = "btnPCF"
        Me.btnPCF.Size = New System.Drawing.Size(25, 25)
        Me.btnPCF.TabIndex = 16
        Me.btnPCF.UseVisualStyleBackColor = True
        '
        'frmChangePID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(608, 221)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNewFolderName)
        Me.Controls.Add(Me.txtNewPCFName)
        Me.Controls.Add(Me.chkDescription)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnChangePID)
        Me.Controls.Add(Me.txtOldPID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnFolder)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFolderName)
        Me.Controls.Add(Me.txtNewPID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPCF)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPCF)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(624, 260)
        Me.MinimumSize = New System.Drawing.Size(624, 260)
        Me.Name = "frmChangePID"
        Me.Text = "TelveTor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPCF As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPCF As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNewPID As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtOldPID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnChangePID As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents chkDescription As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNewPCFName As System.Windows.Forms.TextBox
    Friend WithEvents txtNewFolderName As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
