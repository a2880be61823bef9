' Consent dialog whose answer is kept in UA.tempValue. On load it fills the explanatory label and
' stores each link's address as that label's tooltip, so each click handler reads the address back
' from its tooltip and opens it with Process.Start. Yes stores "6" and No stores "7" before
' closing. The FormClosed handler turns every other value into "7", so closing the window any
' other way counts the same as No.
Imports System.Windows.Forms
Namespace WindowsApplication1
Public Class frmGA
    ''' <summary>
    ''' Each tooltip holds the one address its label opens, so editing the tooltip text also changes
    ''' where the link goes.
    ''' </summary>
    Private lblPrivacyLinkToolTip As ToolTip = New ToolTip
    Private lblGALinkToolTip As ToolTip = New ToolTip

    Private Sub frmGA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblInfo.Text = "NORVERIO's Office of CADD and Mapping Services would like to send anonymous usage data to Google Analytics. No personal data is ever sent. This is strickly usage data. See our Privacy Policy below. By selecting Yes, you acknowledge that you have reviewed the terms of our Privacy Policy and consent to the collection of anonymous usage data of the ODOTcadd Standards." & vbNewLine & vbNewLine & "Please select Yes to contribute to the success of our standards."

        lblPrivacyLinkToolTip.SetToolTip(Me.lblPrivacyLink, "http://www.standards.example/Documents/Privacy%20Policy.pdf")

        lblGALinkToolTip.SetToolTip(Me.lblGALink, "https://www.google.com/analytics/terms/us.html")
    End Sub

    Private Sub lblPrivacyLink_Click(sender As System.Object, e As System.EventArgs) Handles lblPrivacyLink.Click
        Process.Start(lblPrivacyLinkToolTip.GetToolTip(Me.lblPrivacyLink))
    End Sub

    Private Sub lblGALink_Click(sender As System.Object, e As System.EventArgs) Handles lblGALink.Click
        Process.Start(lblGALinkToolTip.GetToolTip(Me.lblGALink))
    End Sub

    Private Sub cmbYes_Click(sender As System.Object, e As System.EventArgs) Handles cmbYes.Click
        UA.tempValue = "6"
        Me.Close()
    End Sub

    Private Sub cmbNo_Click(sender As System.Object, e As System.EventArgs) Handles cmbNo.Click
        UA.tempValue = "7"
        Me.Close()
    End Sub

    ''' <summary>
    ''' This also runs after the Yes and No handlers close the form; only "6" is kept, so an empty
    ''' or leftover value ends as "7".
    ''' </summary>
    Private Sub frmGA_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If UA.tempValue = "6" Then
            'Do Nothing
        Else
            UA.tempValue = "7"
        End If
    End Sub
End Class
End Namespace
