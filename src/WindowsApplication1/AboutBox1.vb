Namespace WindowsApplication1
Public Class AboutBox1

    ''' <summary>
    ''' This runs on every load, so the labels always show the assembly that is running.
    ''' </summary>
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title and version are read from the program's assembly information.
        Me.Text = "About " & My.Application.Info.Title
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' FormTests finds this box through Application.OpenForms and closes it there.
        Me.Close()
    End Sub
End Class
End Namespace
