Namespace WindowsApplication1
''' <summary>
''' Change PID as a user runs it: pick the PCF, key the new PID, press Change PID, answer OK.
''' </summary>
Public Class ChangePIDTests
    ''' <summary>
    ''' OpenProject sets both fields, and the tests read them after the run.
    ''' </summary>
    Private strDir As String
    Private strPCF As String

    ' A project 12345 as the PCF names it, with a design file that attaches another by its path.
    Private Function OpenProject(Optional ByVal strPCFFolder As String = "pcf") As frmChangePID
        ' Open calls Init first, so the globals are reset before any files are written.
        Dim frm As frmChangePID = Open()
        strDir = NewFolder()
        ' With "pcf" the PCF sits next to the project folder. With "12345" it sits inside that
        ' folder, which the run renames.
        strPCF = IO.Path.Combine(strDir, strPCFFolder, "12345.pcf")
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, strPCFFolder))
        ' The old PID 12345 appears in the description, the PID, the data path and the root. The
        ' test expects every one of them to become 67890, as asserted after the run.
        IO.File.WriteAllLines(strPCF, {"_USTN_PROJECTDESCR = 12345 Main Street", "NORVERIO_PID = 12345", _
            "NORVERIO_PROJECTDATA = " & strDir & "/", "_USTN_PROJECTDATA = $(NORVERIO_PROJECTDATA)12345/Design/", _
            "NORVERIO_PROJECTROOT = " & strDir & "/12345/"})
        Dim strDesign As String = IO.Path.Combine(strDir, "12345", "Design")
        IO.Directory.CreateDirectory(strDesign)
        ' The design file has one line naming ref_12345.dgn by its full path. The empty ref file
        ' exists, so IsMissingFile is False for that attachment.
        IO.File.WriteAllLines(IO.Path.Combine(strDesign, "a_12345.dgn"), {IO.Path.Combine(strDesign, "ref_12345.dgn")})
        IO.File.WriteAllText(IO.Path.Combine(strDesign, "ref_12345.dgn"), "")

        ' Picking the PCF fills the old fields. Keying the PID and leaving the field then proposes
        ' the new names that the run uses.
        PickPCF(frm, strPCF)
        KeyNewPID(frm, "67890")
        Return frm
    End Function

    Private Function ReportLines() As String()
        ' My.Forms returns the same frmReport every time, so its list can still be read after the
        ' window has closed.
        Return My.Forms.frmReport.lstReport.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub ChangePIDRenamesRewritesAndRepoints()
        Using frm As frmChangePID = OpenProject()
            ' The shared report instance keeps lines from earlier tests, so it is cleared before
            ' the run.
            My.Forms.frmReport.lstReport.Items.Clear()
            ' The answers go in order: OK on the confirmation message, then closing the report
            ' window shown at the end.
            Dim dlg As New cDialogs(cDialogs.Press("OK"), Sub(frmReport) frmReport.Close())
            frm.btnChangePID.PerformClick()
            Assert.True(dlg.Done)

            Dim strNewPCF As String = IO.Path.Combine(strDir, "pcf", "67890.pcf")
            Assert.False(IO.File.Exists(strPCF))
            Assert.Equal({"_USTN_PROJECTDESCR = 67890 Main Street", "NORVERIO_PID = 67890", _
                "NORVERIO_PROJECTDATA = " & strDir & "/", "_USTN_PROJECTDATA = $(NORVERIO_PROJECTDATA)67890/Design/", _
                "NORVERIO_PROJECTROOT = " & strDir & "/67890/"}, IO.File.ReadAllLines(strNewPCF))
            Dim strDesign As String = IO.Path.Combine(strDir, "67890", "Design")
            Assert.False(IO.Directory.Exists(IO.Path.Combine(strDir, "12345")))
            ' GetFiles returns names in no fixed order, so they are sorted before comparing.
            Assert.Equal({"a_67890.dgn", "ref_67890.dgn"}, IO.Directory.GetFiles(strDesign).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f))
            ' The single attachment line now points at the renamed reference inside the renamed
            ' folder.
            Assert.Equal({IO.Path.Combine(strDesign, "ref_67890.dgn")}, IO.File.ReadAllLines(IO.Path.Combine(strDesign, "a_67890.dgn")))

            Dim arrReport As String() = ReportLines()
            Assert.Contains("PCF File Renamed: " & strNewPCF, arrReport)
            Assert.Contains("PCF File Updated: " & strNewPCF, arrReport)
            Assert.Contains("     to : " & frm.txtNewFolderName.Text, arrReport)
            Assert.Contains("     To : a_67890.dgn", arrReport)
            Assert.Contains("References Updated : " & IO.Path.Combine(strDesign, "a_67890.dgn"), arrReport)
            Assert.Equal("Process Complete", arrReport.Last())
            Assert.Equal("Status: Process Complete", frm.lblStatus.Text)
        End Using
    End Sub

    ' A PCF in the project folder is rewritten where it was renamed, before the folder is.
    <Fact>
    Public Sub ChangePIDRewritesAPCFInTheProjectFolder()
        ' The PCF lives in the folder 12345, so the run has to rename and rewrite it before
        ' renaming that folder.
        Using frm As frmChangePID = OpenProject("12345")
            Dim dlg As New cDialogs(cDialogs.Press("OK"), Sub(frmReport) frmReport.Close())
            frm.btnChangePID.PerformClick()
            Assert.True(dlg.Done)
            ' Index 1 is the NORVERIO_PID line, given the order OpenProject writes the lines in.
            Assert.Equal("NORVERIO_PID = 67890", IO.File.ReadAllLines(IO.Path.Combine(strDir, "67890", "67890.pcf"))(1))
            Assert.Equal("Status: Process Complete", frm.lblStatus.Text)
        End Using
    End Sub

    ' A MicroStation that registers after the first 5 seconds is waited for.
    <Fact>
    Public Sub ChangePIDWaitsForASlowMicroStation()
        Using frm As frmChangePID = OpenProject()
            ' Init resets strPathMS4, so this override lasts for this test only.
            strPathMS4 = IO.Path.Combine(strDir, "ustation.exe")
            ' sleep 7 delays the program's registration past the first 5 seconds.
            IO.File.WriteAllText(strPathMS4, "#!/bin/sh" & vbLf & "sleep 7" & vbLf & "exec stubs/MicroStation/ustation.exe" & vbLf)
            ' The script must be marked executable before the run can start it.
            Process.Start("chmod", "+x " & strPathMS4).WaitForExit()
            Dim dlg As New cDialogs(cDialogs.Press("OK"), Sub(frmReport) frmReport.Close())
            frm.btnChangePID.PerformClick()
            Assert.True(dlg.Done)
            ' This report line appears only after the design file has been opened and rewritten,
            ' so it shows the slow start was waited for.
            Assert.Contains("References Updated : " & IO.Path.Combine(strDir, "67890", "Design", "a_67890.dgn"), ReportLines())
        End Using
    End Sub

    <Fact>
    Public Sub ChangePIDChangesNothingWithoutNewPIDOrOnCancel()
        Using frm As frmChangePID = OpenProject()
            ' Cancel on the confirmation message. Texts.Single proves that no other message box
            ' followed.
            Dim dlg As New cDialogs(cDialogs.Press("Cancel"))
            frm.btnChangePID.PerformClick()
            Assert.StartsWith("NORVERIO CADD Services - Change PID.", dlg.Texts.Single())

            ' With the new PID emptied, the run only warns. The checks below show that the PCF and
            ' design file are still untouched.
            frm.txtNewPID.Text = ""
            dlg = New cDialogs(cDialogs.Press("OK"))
            frm.btnChangePID.PerformClick()
            Assert.Equal("The new PID number must be specified", dlg.Texts.Single())
            Assert.True(IO.File.Exists(strPCF))
            Assert.True(IO.File.Exists(IO.Path.Combine(strDir, "12345", "Design", "a_12345.dgn")))
        End Using
    End Sub

    ' A PCF that cannot be renamed stops the run at its first step; the report still shows and saves.
    <Fact>
    Public Sub SaveReportWritesTheTimeAndEveryLine()
        Using frm As frmChangePID = OpenProject()
            ' A file already at 67890.pcf blocks the PCF rename.
            IO.File.WriteAllText(IO.Path.Combine(strDir, "pcf", "67890.pcf"), "")
            My.Forms.frmReport.lstReport.Items.Clear()
            Dim strSaved As String = IO.Path.Combine(strDir, "report.txt")
            ' The report saves, answering the Save dialog, then closes.
            Dim objSaveReport As Action(Of Form) = Sub(frmReport)
                                                       cDialogs.Press("Save Report")(frmReport)
                                                       frmReport.Close()
                                                   End Sub
            ' The answers go in order: confirmation OK, error OK, Save Report on the report
            ' window, then the file name and Save in the dialog it opens.
            Dim dlg As New cDialogs(cDialogs.Press("OK"), cDialogs.Press("OK"), objSaveReport, cDialogs.Pick(strSaved, "Save"))
            frm.btnChangePID.PerformClick()
            Assert.True(dlg.Done)
            ' Texts(0) is the confirmation and Texts(1) is the error shown when the rename fails.
            Assert.StartsWith("ERROR. Unable to proceed. The PCF File Not Renamed: ", dlg.Texts(1))
            Assert.True(IO.Directory.Exists(IO.Path.Combine(strDir, "12345")))

            Dim arrSaved As String() = IO.File.ReadAllLines(strSaved)
            ' The first saved line is the save time, which CDate parses. It must fall within one
            ' minute of now.
            Assert.True(Date.Now.Subtract(CDate(arrSaved(0))).TotalMinutes < 1)
            ' Every line after the time matches the report list, in the same order.
            Assert.Equal(ReportLines(), arrSaved.Skip(1))
            Assert.Equal("Process Complete", arrSaved.Last())
        End Using
    End Sub
End Class
End Namespace
