' Saves the report list to a text file the user picks, writing a timestamp line first and then
' each item of lstReport on its own line in list order.
Namespace WindowsApplication1
Public Class frmReport

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' x starts at 0 by default, so the loop begins with the first item.
        Dim x As Integer
        Dim saveReport As New SaveFileDialog
        saveReport.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        ' FilterIndex is one-based, so 2 preselects the All files entry rather than txt.
        saveReport.FilterIndex = 2
        saveReport.RestoreDirectory = True

        If saveReport.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Using sw As New System.IO.StreamWriter(saveReport.FileName)
                sw.WriteLine(DateTime.Now)
                While x < lstReport.Items.Count
                    sw.WriteLine(lstReport.Items(x))
                    x = x + 1
                End While
                sw.Close()
            End Using
        End If
    End Sub
End Class
End Namespace
