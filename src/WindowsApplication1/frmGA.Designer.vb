Namespace WindowsApplication1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGA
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
        Me.cmbNo = New System.Windows.Forms.Button()
        Me.cmbYes = New System.Windows.Forms.Button()
        Me.lblGALink = New System.Windows.Forms.Label()
        Me.lblPrivacyLink = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbNo
        '
        Me.cmbNo.Location = New System.Drawing.Point(275, 160)
        Me.cmbNo.Name = "cmbNo"
        Me.cmbNo.Size = New System.Drawing.Size(75, 23)
        Me.cmbNo.TabIndex = 9
        Me.cmbNo.Text = "No"
        Me.cmbNo.UseVisualStyleBackColor = True
        '
        'cmbYes
        '
        Me.cmbYes.Location = New System.Drawing.Point(194, 160)
        Me.cmbYes.Name = "cmbYes"
        Me.cmbYes.Size = New System.Drawing.Size(75, 23)
        Me.cmbYes.TabIndex = 8
        Me.cmbYes.Text = "Yes"
        Me.cmbYes.UseVisualStyleBackColor = True
        '
        'lblGALink
        '
        Me.lblGALink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGALink.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblGALink.Location = New System.Drawing.Point(12, 165)
        Me.lblGALink.Name = "lblGALink"
        Me.lblGALink.Size = New System.Drawing.Size(176, 19)
        Me.lblGALink.TabIndex = 7
        Me.lblGALink.Text = "Google Analytics Terms of Service"
        '
        'lblPrivacyLink
        '
        Me.lblPrivacyLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrivacyLink.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblPrivacyLink.Location = New System.Drawing.Point(12, 146)
        Me.lblPrivacyLink.Name = "lblPrivacyLink"
        Me.lblPrivacyLink.Size = New System.Drawing.Size(157, 19)
        Me.lblPrivacyLink.TabIndex = 6
        Me.lblPrivacyLink.Text = "Privacy Policy-ODOTcadd Standards"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 15)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(317, 119)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "Label1"
        '
        'frmGA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 198)
        Me.Controls.Add(Me.cmbNo)
        Me.Controls.Add(Me.cmbYes)
        Me.Controls.Add(Me.lblGALink)
        Me.Controls.Add(Me.lblPrivacyLink)
        Me.Controls.Add(Me.lblInfo)
        Me.Name = "frmGA"
        Me.Text = "Google Analytics"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbNo As System.Windows.Forms.Button
    Friend WithEvents cmbYes As System.Windows.Forms.Button
    Friend WithEvents lblGALink As System.Windows.Forms.Label
    Friend WithEvents lblPrivacyLink As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
End Namespace
