Namespace WindowsApplication1
''' <summary>
''' The main window's own jobs: picking the PCF and the folder, keying the new PID, Remove
''' Description and the Help menu.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub SelectPCFFillsTheFieldsFromIt()
        Using frm As frmChangePID = Open()
            ' The data path uses the NORVERIO_PROJECTDATA macro, which must be expanded to give
            ' the folder.
            Dim strPCF As String = NewPCF("12345.pcf", "NORVERIO_PID = 12345", "NORVERIO_PROJECTDATA = /projects/", "_USTN_PROJECTDATA = $(NORVERIO_PROJECTDATA)12345/Design/")
            PickPCF(frm, strPCF)
            Assert.Equal(strPCF, frm.txtPCF.Text)
            ' The test expects the macro expanded, the trailing Design dropped and the slashes
            ' turned to backslashes.
            Assert.Equal("\projects\12345", frm.txtFolderName.Text)
            Assert.Equal("12345", frm.txtOldPID.Text)
            ' An old PID read from the PCF is locked. Without one, the field below is left empty
            ' and open for keying.
            Assert.False(frm.txtOldPID.Enabled)

            PickPCF(frm, NewPCF("12345.pcf", "_USTN_PROJECTDATA = /projects/12345/Design/"))
            ' The folder also comes from a literal path with no macro.
            Assert.Equal("\projects\12345", frm.txtFolderName.Text)
            Assert.Equal("", frm.txtOldPID.Text)
            Assert.True(frm.txtOldPID.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SelectFolderFillsTheFieldOrWarnsOnCancel()
        Using frm As frmChangePID = Open()
            Dim strFolder As String = NewFolder()
            ' Presetting SelectedPath means pressing OK returns this folder.
            frm.FolderBrowserDialog1.SelectedPath = strFolder
            Dim dlg As New cDialogs(cDialogs.Press("OK"))
            frm.btnFolder.PerformClick()
            Assert.Equal(strFolder, frm.txtFolderName.Text)

            ' Cancel leads to a warning answered with OK, and the folder field keeps its earlier
            ' value.
            dlg = New cDialogs(cDialogs.Press("Cancel"), cDialogs.Press("OK"))
            frm.btnFolder.PerformClick()
            Assert.Equal("The ProjectPCF folder location must be specified before using this application", dlg.Texts.Single())
            Assert.Equal(strFolder, frm.txtFolderName.Text)
        End Using
    End Sub
    <Fact>
    Public Sub NewPIDIsCheckedThenProposesTheNewNames()
        Using frm As frmChangePID = Open()
            Dim dlg As New cDialogs(cDialogs.Press("OK"))
            ' Setting Text alone triggers the check, without leaving the field. "12a" is refused
            ' and the field is cleared.
            frm.txtNewPID.Text = "12a"
            Assert.Equal("PID Numbers must be numeric", dlg.Texts.Single())
            Assert.Equal("", frm.txtNewPID.Text)

            dlg = New cDialogs(cDialogs.Press("OK"))
            ' A numeric PID still needs a PCF. Leaving the field warns about it and clears the
            ' field.
            KeyNewPID(frm, "67890")
            Assert.Equal("Please select the PCF file", dlg.Texts.Single())
            Assert.Equal("", frm.txtNewPID.Text)

            PickPCF(frm, NewPCF("12345.pcf", "NORVERIO_PID = 12345", "_USTN_PROJECTDATA = /projects/12345/Design/"))
            KeyNewPID(frm, "67890")
            ' Every 12345 in the PCF path and the folder is replaced, so 12345.pcf becomes
            ' 67890.pcf.
            Assert.Equal(frm.txtPCF.Text.Replace("12345", "67890"), frm.txtNewPCFName.Text)
            Assert.Equal("\projects\67890", frm.txtNewFolderName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveDescriptionDropsItFromTheNewNames()
        Using frm As frmChangePID = Open()
            ' The description "Main Street" follows the PID in both the file name and the folder
            ' name.
            Dim strPCF As String = NewPCF("12345 Main Street.pcf", "NORVERIO_PID = 12345", "NORVERIO_PROJECTDATA = /projects/", "_USTN_PROJECTDATA = $(NORVERIO_PROJECTDATA)12345 Main Street/Design/")
            PickPCF(frm, strPCF)
            Assert.True(frm.chkDescription.Enabled)

            Dim dlg As New cDialogs(cDialogs.Press("OK"))
            ' Checking the box before a new PID is keyed warns and unchecks it.
            frm.chkDescription.Checked = True
            Assert.Equal("Enter the new PID number before using this function", dlg.Texts.Single())
            Assert.False(frm.chkDescription.Checked)

            KeyNewPID(frm, "67890")
            frm.chkDescription.Checked = True
            ' With the description removed, "12345 Main Street.pcf" becomes "67890.pcf" and the
            ' folder becomes \projects\67890.
            Assert.Equal(IO.Path.Combine(IO.Path.GetDirectoryName(strPCF), "67890.pcf"), frm.txtNewPCFName.Text)
            Assert.Equal("\projects\67890", frm.txtNewFolderName.Text)

            ' A PCF name without the old PID has no description to cut.
            PickPCF(frm, NewPCF("Main Street.pcf", "NORVERIO_PID = 12345", "_USTN_PROJECTDATA = /projects/12345/Design/"))
            KeyNewPID(frm, "67890")
            dlg = New cDialogs(cDialogs.Press("OK"))
            frm.chkDescription.Checked = True
            ' Without the old PID in the PCF name there is no place to cut, so the box is refused
            ' and unchecked.
            Assert.Equal("The old PID number must be part of the PCF file and folder names to use this function", dlg.Texts.Single())
            Assert.False(frm.chkDescription.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsTheStepsAndTheAboutBox()
        Using frm As frmChangePID = Open()
            Dim dlg As New cDialogs(cDialogs.Press("OK"))
            frm.HelpToolStripMenuItem1.PerformClick()
            ' The help text is four lines split on line feeds, and the first line is step 1.
            Assert.Equal(4, dlg.Texts.Single().Split(CChar(vbLf)).Length)
            Assert.StartsWith("1. Select the PCF file for the project", dlg.Texts.Single())

            frm.AboutToolStripMenuItem.PerformClick()
            ' The About box opens without blocking the form, so cDialogs does not answer it. It is
            ' found through OpenForms, and Single proves it opened once.
            Dim frmAbout As Form = Application.OpenForms.OfType(Of AboutBox1)().Single()
            Assert.True(frmAbout.Visible)
            frmAbout.Close()
        End Using
    End Sub
End Class
End Namespace
