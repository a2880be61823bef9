Namespace WindowsApplication1
Public Class StartTests

    <Fact>
    Public Sub FindsMicroStationOrClosesWithoutIt()
        Using frm As frmChangePID = Open()
            Assert.True(frm.Visible)
            Assert.True(binMicroStationSS4)
            Assert.Equal("stubs/MicroStation/ustation.exe", strPathMS4)
        End Using

        Init()
        ' Opens the installed-product key writable so the test can change which product it
        ' reports.
        Dim keyProduct = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Bentley\Installed_Products\microstation_ss4", True)
        ' With a different display name, the form's startup check should no longer find
        ' MicroStation.
        keyProduct.SetValue("DisplayProductName", "Other Product")
        Try
            Dim dlg As New cDialogs(cDialogs.Press("OK"))
            Dim frm As New frmChangePID
            frm.Show()
            ' Single() also asserts that exactly one dialog text was recorded.
            Assert.StartsWith("The required software cannot be found.", dlg.Texts.Single())
            Assert.False(frm.Visible)
        Finally
            ' Restores the name even if an assertion fails, so later tests still find the product.
            keyProduct.SetValue("DisplayProductName", "MicroStation V8i (SELECTseries 4)")
        End Try
    End Sub
End Class
End Namespace
