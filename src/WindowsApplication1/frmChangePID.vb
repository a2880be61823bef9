' Renames a project's PID across its PCF configuration file, its project folder, the files beneath
' that folder and the reference attachments inside its design files. btnPCF_Click reads the chosen
' PCF to fill in the project folder and old PID, and sets binNORVERIO_PROJECTDATA when the PCF
' defines NORVERIO_PROJECTDATA. The text-changed, Leave and checkbox handlers then build the
' proposed new PCF and folder names. btnChangePID_Click uses all of these in a fixed order: rename
' the PCF, rewrite its definitions, rename the folder, rename the files, then drive MicroStation
' through COM to repoint missing attachments, logging every step to frmReport. frmChangePID_Load
' reads install paths from the registry and sets the product flags that decide which program
' btnChangePID_Click launches.
Namespace WindowsApplication1
Public Class frmChangePID

    ''' <summary>
    ''' Clears every field and the NORVERIO flag before the dialog opens, so a cancelled dialog
    ''' leaves an empty form with the old PID box enabled for typing.
    ''' </summary>
    Private Sub btnPCF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPCF.Click
        txtPCF.Text = ""
        txtFolderName.Text = ""
        txtOldPID.Text = ""
        txtOldPID.Enabled = False
        txtNewPID.Text = ""
        chkDescription.Checked = False
        txtNewPCFName.Text = ""
        txtNewFolderName.Text = ""
        lblStatus.Visible = False
        ' This flag is shared with btnChangePID_Click, so it must be reset here or a previously
        ' opened PCF would change how the new one is rewritten.
        binNORVERIO_PROJECTDATA = False

        OpenFileDialog1.InitialDirectory = "I:\"
        OpenFileDialog1.Filter = "pcf files (*.pcf)|*.pcf|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 selects "All files" and the dialog first lists every file,
        ' not just .pcf files.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True


        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Setting this text fires txtPCF_TextChanged, which copies the path into txtNewPCFName
            ' and enables or disables chkDescription.
            txtPCF.Text = OpenFileDialog1.FileName
            Using sr As New IO.StreamReader(txtPCF.Text) 'Open the text file
                Dim oneLine As String 'to store line by line reading of text file
                oneLine = sr.ReadLine
                While (Not (oneLine Is Nothing)) 'stop reading if end of file is reached
                    ' Each line is tested against all three patterns below; when a pattern appears
                    ' more than once, the last matching line wins.
                    If oneLine Like "NORVERIO_PROJECTDATA*" Then
                        Dim ProjectName, ProjectNameTailEnd As String 'tho store the Project root folder
                        Dim pos As Integer                            'to store the position of ")" in the Project data line
                        Dim arrNorverioProjRoot As String() 'stores the out put of the split function of the oneline variable

                        ' The same file is read again from the start to find the _USTN_PROJECTDATA
                        ' line. The folder is the value after "=" on the NORVERIO line plus the
                        ' text after the first ")" on the _USTN line. Example:
                        ' "NORVERIO_PROJECTDATA=I:/Root/" and
                        ' "_USTN_PROJECTDATA=$(NORVERIO_PROJECTDATA)12345/Design/" give "I:\Root\"
                        ' & "12345", which is "I:\Root\12345".
                        Using sr2 As New IO.StreamReader(txtPCF.Text) 'Open the text file
                            Dim norverioLine As String 'to store line by line reading of text file
                            norverioLine = sr2.ReadLine
                            While (Not (norverioLine Is Nothing)) 'stop reading if end of file is reached
                                If norverioLine Like "_USTN_PROJECTDATA*" Then
                                    ' Index 1 is the text between the first and second "=", so the
                                    ' NORVERIO line must contain at least one "=".
                                    arrNorverioProjRoot = Split(oneLine, "=")
                                    ProjectName = Replace(arrNorverioProjRoot(1), "/", "\")       'store the 2nd item in the array without forward slashes

                                    ' InStr returns 0 when there is no ")", and Mid from position
                                    ' 1 then keeps the whole _USTN line as the tail.
                                    pos = InStr(norverioLine, ")")
                                    ProjectNameTailEnd = Mid(norverioLine, pos + 1)
                                    ProjectNameTailEnd = Replace(ProjectNameTailEnd, "/", "\")
                                    ' Only "\Design\" with both backslashes is removed, so a tail
                                    ' ending in "\Design" without the closing slash is kept as is.
                                    ProjectNameTailEnd = Replace(ProjectNameTailEnd, "\Design\", "")

                                    ProjectName = ProjectName & ProjectNameTailEnd

                                    txtFolderName.Text = Trim(ProjectName)
                                    ' Setting the flag stops the _USTN-only branch below from
                                    ' replacing this folder name. It also makes btnChangePID_Click
                                    ' replace the folder's last path segment, not just the PID, in
                                    ' the project data and root lines.
                                    binNORVERIO_PROJECTDATA = True
                                End If
                                norverioLine = sr2.ReadLine 'read next line
                            End While
                        End Using  'close file

                    End If

                    ' This branch is used only while the NORVERIO line has not yet been seen. If
                    ' the _USTN line comes first, its value is set here and is later overwritten
                    ' by the branch above.
                    If oneLine Like "_USTN_PROJECTDATA*" Then
                        If binNORVERIO_PROJECTDATA = False Then
                            Dim arrProjRoot As String() 'to store the output of the split function of the oneline variable
                            Dim ProjectName As String 'to store the Project root folder
                            ' Example: "_USTN_PROJECTDATA=I:/Proj/12345/Design/" splits to
                            ' "I:/Proj/12345/Design/", becomes "I:\Proj\12345\Design\" and then
                            ' "I:\Proj\12345".
                            arrProjRoot = Split(oneLine, "=")
                            ProjectName = Replace(arrProjRoot(1), "/", "\") 'store the 2nd item in the array without forward slashes
                            ProjectName = Replace(ProjectName, "\Design\", "")

                            txtFolderName.Text = Trim(ProjectName)
                        End If

                    End If

                    ' The pattern needs an "=" after the name, so index 1 below always exists; the
                    ' value is trimmed of surrounding spaces.
                    If oneLine Like "NORVERIO_PID*=*" Then
                        Dim arrPID As String()
                        arrPID = Split(oneLine, "=")
                        txtOldPID.Text = Trim(arrPID(1))

                    End If
                    oneLine = sr.ReadLine        'read next line

                End While
            End Using 'close file



        End If

        ' The old PID box is enabled only when no PID was found or the dialog was cancelled, so a
        ' PID read from the PCF cannot be edited by hand.
        If txtOldPID.Text = "" Then
            txtOldPID.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Lets the user replace the folder taken from the PCF. The new text fires
    ''' txtProjectFolder_TextChanged, which resets txtNewFolderName. On cancel the message is shown,
    ''' but the existing folder name is kept.
    ''' </summary>
    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        FolderBrowserDialog1.Description = "Please select the Project folder."
        FolderBrowserDialog1.ShowNewFolderButton = True
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFolderName.Text = FolderBrowserDialog1.SelectedPath

        Else
            MsgBox("The ProjectPCF folder location must be specified before using this application")
        End If

    End Sub

    ''' <summary>
    ''' The first three steps, and a MicroStation that does not start, stop the run at cmdConcluded
    ''' on failure. File renames and reference repairs log each failure and continue.
    ''' </summary>
    Private Sub btnChangePID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePID.Click
        ' Created before validation so that prjUA exists at cmdConcluded; it is replaced by
        ' registerUA only after the user confirms.
        Dim prjUA As New cUAMeasure 'initialize the analytics object
        ' All three checks run before the status label or any file is touched, so an early exit
        ' changes nothing.
        If txtFolderName.Text = "" Then
            MsgBox("The Project folder must be specified")
            Exit Sub
        End If
        If txtOldPID.Text = "" Then
            MsgBox("The old PID number must be specified")
            Exit Sub
        End If
        If txtNewPID.Text = "" Then
            MsgBox("The new PID number must be specified")
            Exit Sub
        End If

        lblStatus.Visible = True

        Dim strMessage As String 'variable for the message box presented to the user
        Dim msg As Object        'variable to catch the output of the message box
        strMessage = "NORVERIO CADD Services - Change PID." & vbCrLf & vbCrLf
        strMessage = strMessage & "CAUTION!" & vbCrLf
        strMessage = strMessage & "Running this applicaion change the PID number for the selected project" & vbCrLf
        strMessage = strMessage & "This includes editing file names, folder names, and the PCF file for the project." & vbCrLf & vbCrLf
        strMessage = strMessage & "Make sure all users are out of the project before running this application." & vbCrLf & vbCrLf
        strMessage = strMessage & "It's a good idea to back up your project before running this application." & vbCrLf & vbCrLf
        strMessage = strMessage & "This will close MicroStation. It is recommended that you close all other applications including Windows Explorer." & vbCrLf & vbCrLf
        strMessage = strMessage & "Select OK to continue."

        ' Cancel exits before any process is ended or any file is changed.
        msg = MsgBox(strMessage, vbOKCancel, "TelveTor")
        If msg = vbOK Then 'if OK button is pressed
            ' Wait is True, so each taskkill finishes before the next starts, and all five run
            ' before any rename, because open files could block the renames.
            Shell("Taskkill /im ustation.exe", AppWinStyle.MinimizedFocus, True)
            Shell("Taskkill /im geopak.exe", AppWinStyle.MinimizedFocus, True)
            Shell("Taskkill /im powergeopak.exe", AppWinStyle.MinimizedFocus, True)
            Shell("Taskkill /im BentleyView.exe", AppWinStyle.MinimizedFocus, True)
            Shell("Taskkill /im Navigator.exe", AppWinStyle.MinimizedFocus, True)

        Else
            Exit Sub
        End If
        If GAnalyticsCheck() Then prjUA = registerUA("ChangePID.ChangePID")

        Dim pcfFileName As String   'filename of the PCF without the path
        ' frmReport's list collects the log for the whole run and is shown modally at
        ' cmdConcluded.
        frmReport.lstReport.Items.Add("CHANGE Project " & txtPCF.Text & " PID Number from " & txtOldPID.Text & " to " & txtNewPID.Text)
        frmReport.lstReport.Items.Add("")
        lblStatus.Text = "Status: Renaming the PCF File"
        Application.DoEvents()
        'Rename the PCF file amd get the NEW PCF file
        ' RenameFile takes a bare name, so the PCF stays in its current folder. The reads below
        ' open it there, though txtNewPCFName may name another folder.
        pcfFileName = IO.Path.GetFileName(txtNewPCFName.Text)
        ' Example: txtPCF "I:\P\12345.pcf" with new name "I:\P\67890.pcf" gives strNewPCF
        ' "I:\P\67890.pcf", the path the rename below produces.
        Dim strNewPCF As String = IO.Path.Combine(IO.Path.GetDirectoryName(txtPCF.Text), pcfFileName)
        Try

            ' RenameFile raises an exception when the source is missing or a file with the new
            ' name already exists; either case ends the run before anything else is changed.
            My.Computer.FileSystem.RenameFile(txtPCF.Text, pcfFileName)
            frmReport.lstReport.Items.Add("PCF File Renamed: " & txtNewPCFName.Text)
        Catch ex As Exception
            frmReport.lstReport.Items.Add("ERROR: Unable to proceed. PCF File Not Renamed: " & txtNewPCFName.Text)
            MsgBox("ERROR. Unable to proceed. The PCF File Not Renamed: " & txtNewPCFName.Text, MsgBoxStyle.Critical)
            GoTo cmdConcluded
        End Try
        'Update the NEW PCF file
        lblStatus.Text = "Status: Updating PCF file"
        Application.DoEvents()
        'Replace all the PID name occurances in the NEW PCF file
        If txtPCF.Text <> "" Then

            Dim StartUpPath As String ' to store the Start-Up folder definition path
            Dim norverioLine As String 'to store line by line reading of text file
            Dim pos As Integer
            ' Each of the three passes reads from the top and stops at the first line that matches
            ' its prefix, so only the first occurrence of each definition is captured for
            ' whole-line replacement.
            Using sr2 As New IO.StreamReader(strNewPCF) 'Open the text file
                norverioLine = sr2.ReadLine
                While (Not (norverioLine Is Nothing)) 'stop reading if end of file is reached

                    If norverioLine Like "_USTN_PROJECTDESCR*" Then
                        StartUpPath = norverioLine
                        GoTo GrabbedStartUpPath
                    End If

                    norverioLine = sr2.ReadLine        'read next line

                End While
GrabbedStartUpPath:
                sr2.Close()
            End Using 'close file

            Dim strStartUpNew As String 'variable to store the new Define path
            ' With the checkbox on, the whole last folder segment, which can hold a description
            ' after the PID, is replaced. Example: folder "I:\Proj\12345 Main St" gives PID_OLD
            ' "12345 Main St", so the startup line gets "67890" in its place. With it off, only
            ' the PID digits are swapped.
            If chkDescription.Checked = True Then

                ' InStrRev returns 0 when there is no backslash, and Right then takes the whole
                ' folder text as PID_OLD.
                pos = InStrRev(txtFolderName.Text, "\")
                Dim PID_OLD As String
                PID_OLD = Microsoft.VisualBasic.Right(txtFolderName.Text, Len(txtFolderName.Text) - pos)
                strStartUpNew = Replace(StartUpPath, PID_OLD, txtNewPID.Text)

            Else
                strStartUpNew = Replace(StartUpPath, txtOldPID.Text, txtNewPID.Text)
            End If

            Dim ProjectDataPath As String ' to store the ProjectData definition path
            Using sr2 As New IO.StreamReader(strNewPCF) 'Open the text file
                norverioLine = sr2.ReadLine
                While (Not (norverioLine Is Nothing)) 'stop reading if end of file is reached


                    If norverioLine Like "_USTN_PROJECTDATA*" Then
                        ProjectDataPath = norverioLine
                        GoTo GrabbedProjData
                    End If

                    norverioLine = sr2.ReadLine        'read next line

                End While
GrabbedProjData:
                sr2.Close()
            End Using 'close file

            Dim strProjDataNew As String 'variable to store the new Define path
            ' Here the choice depends on the NORVERIO_PROJECTDATA flag, not on the checkbox used
            ' above.
            If binNORVERIO_PROJECTDATA = True Then
                pos = InStrRev(txtFolderName.Text, "\")
                Dim PID_OLD As String
                ' Same last-segment rule as the startup line: under the NORVERIO layout the
                ' project folder's full name appears in the project data line.
                PID_OLD = Microsoft.VisualBasic.Right(txtFolderName.Text, Len(txtFolderName.Text) - pos)
                strProjDataNew = Replace(ProjectDataPath, PID_OLD, txtNewPID.Text)
            Else
                strProjDataNew = Replace(ProjectDataPath, txtOldPID.Text, txtNewPID.Text)
            End If

            Dim ProjectRootPath As String 'to store the ProjectRoot definition path

            Using sr2 As New IO.StreamReader(strNewPCF) 'Open the text file
                norverioLine = sr2.ReadLine
                While (Not (norverioLine Is Nothing)) 'stop reading if end of file is reached

                    If norverioLine Like "NORVERIO_PROJECTROOT*" Then
                        ProjectRootPath = norverioLine
                        GoTo GrabbedProjRoot
                    End If
                    norverioLine = sr2.ReadLine        'read next line

                End While
GrabbedProjRoot:
                sr2.Close()
            End Using 'close file

            Dim strProjRootNew As String 'variable to store the new Define path
            If binNORVERIO_PROJECTDATA = True Then
                pos = InStrRev(txtFolderName.Text, "\")
                Dim PID_OLD As String
                PID_OLD = Microsoft.VisualBasic.Right(txtFolderName.Text, Len(txtFolderName.Text) - pos)
                strProjRootNew = Replace(ProjectRootPath, PID_OLD, txtNewPID.Text)
            Else
                strProjRootNew = Replace(ProjectRootPath, txtOldPID.Text, txtNewPID.Text)
            End If

            ' Four read-replace-write passes run in order. The three captured lines are replaced
            ' whole first, and the general old-to-new PID replacement runs last. If it ran first,
            ' the captured lines would no longer match the file text. String.Replace is
            ' case-sensitive and replaces every occurrence.
            Try
                Dim strFile As String 'text file
                strFile = My.Computer.FileSystem.ReadAllText(strNewPCF).Replace(StartUpPath, strStartUpNew)
                ' Encoding.ASCII writes any non-ASCII character as "?", so each pass saves the PCF
                ' as plain ASCII.
                My.Computer.FileSystem.WriteAllText(strNewPCF, strFile, False, System.Text.Encoding.ASCII)
                strFile = My.Computer.FileSystem.ReadAllText(strNewPCF).Replace(ProjectDataPath, strProjDataNew)
                My.Computer.FileSystem.WriteAllText(strNewPCF, strFile, False, System.Text.Encoding.ASCII)
                strFile = My.Computer.FileSystem.ReadAllText(strNewPCF).Replace(ProjectRootPath, strProjRootNew)
                My.Computer.FileSystem.WriteAllText(strNewPCF, strFile, False, System.Text.Encoding.ASCII)
                strFile = My.Computer.FileSystem.ReadAllText(strNewPCF).Replace(txtOldPID.Text, txtNewPID.Text)
                My.Computer.FileSystem.WriteAllText(strNewPCF, strFile, False, System.Text.Encoding.ASCII)
                frmReport.lstReport.Items.Add("PCF File Updated: " & txtNewPCFName.Text)
            Catch ex As Exception
                frmReport.lstReport.Items.Add("ERROR. Unable to proceed. The PCF File Not Updated: " & txtNewPCFName.Text)
                MsgBox("ERROR. Unable to proceed. The PCF File Not Updated: " & txtNewPCFName.Text, MsgBoxStyle.Critical)
                GoTo cmdConcluded
            End Try


        End If


        'Rename the folder with the new PID number
        lblStatus.Text = "Status: Renaming the PID Folder"
        Application.DoEvents()
        Try

            ' Only the bare name is passed, so the folder stays under its current parent. By this
            ' point the PCF has already been renamed and rewritten, and a failure here does not
            ' undo that.
            My.Computer.FileSystem.RenameDirectory(txtFolderName.Text, IO.Path.GetFileName(txtNewFolderName.Text))
            frmReport.lstReport.Items.Add("Project PID Folder renamed from : " & txtFolderName.Text)
            frmReport.lstReport.Items.Add("     to : " & txtNewFolderName.Text)
        Catch ex As Exception
            frmReport.lstReport.Items.Add("ERROR. Unable to proceed. The PID folder could not be renamed : " & txtFolderName.Text)
            MsgBox("ERROR. Unable to proceed. The PID folder could not be renamed : " & txtFolderName.Text, MsgBoxStyle.Critical)
            GoTo cmdConcluded
        End Try


        'rename the folders and files
        For Each strFiles As String In My.Computer.FileSystem.GetFiles(txtNewFolderName.Text, FileIO.SearchOption.SearchAllSubDirectories, "*")
            Dim nPosition As Integer
            ' The test looks at the full path, but the replacement below works on the file name
            ' only. Example: "...\67890\12345_plan.dgn" becomes "67890_plan.dgn" in the same
            ' folder.
            nPosition = InStr(strFiles, txtOldPID.Text)
            If nPosition > 0 Then
                Dim strOriginalFile As String
                Dim strNewFilePath As String
                strOriginalFile = IO.Path.GetFileName(strFiles)
                strNewFilePath = Replace(strOriginalFile, txtOldPID.Text, txtNewPID.Text)

                Try
                    My.Computer.FileSystem.RenameFile(strFiles, strNewFilePath)
                    lblStatus.Text = "Status: Renaming " & strFiles & " to: " & strNewFilePath
                    frmReport.lstReport.Items.Add("File Renamed From : " & strFiles)
                    frmReport.lstReport.Items.Add("     To : " & strNewFilePath)
                Catch ex As Exception
                    frmReport.lstReport.Items.Add("ERROR: File Not Renamed : " & strFiles)
                End Try
            End If

        Next

        ' Only the first installed product in this order is launched, using the flags and
        ' DisplayIcon paths that frmChangePID_Load filled. If no flag is set, nothing is started
        ' here.
        If binMicroStationSS4 = True Then
            Process.Start(strPathMS4, "-wsODOTcadd=1")
        ElseIf binMicroStationSS3 = True Then
            Process.Start(strPathMS3, "-wsODOTcadd=1")
        ElseIf binPowerGEOPAKSS4 = True Then
            Process.Start(strPathPG4, "-wsODOTcadd=1")
        ElseIf binPowerGEOPAKSS3 = True Then
            Process.Start(strPathPG3, "-wsODOTcadd=1")
        ElseIf binPowerGEOPAKSS2 = True Then
            Process.Start(strPathPG2, "-wsODOTcadd=1")
        End If

        ' wait for 5 seconds
        System.Threading.Thread.Sleep(5000)
        lblStatus.Text = "Status: Opening MicroStation..."
        ' open uStation file as an object and reference the mdlLibrary
        Dim mstationApp2 As MicroStationDGN.ApplicationObjectConnector
        ' GetObject with no path attaches to an instance that is already running. A launch that
        ' has not registered within the 5 second wait is asked for again each second, for a minute.
        Dim v8app2 As MicroStationDGN.Application
        ' retrieve the application object
        For intWait As Integer = 1 To 60
            Try
                ' Each failed attach raises an exception and waits one second. After 60 failures
                ' mstationApp2 stays Nothing and the check below ends the run.
                mstationApp2 = GetObject(, "MicroStationDGN.ApplicationObjectConnector")
                Exit For
            Catch ex As Exception
                System.Threading.Thread.Sleep(1000)
            End Try
        Next
        If mstationApp2 Is Nothing Then
            frmReport.lstReport.Items.Add("ERROR: MicroStation did not start. References NOT updated")
            GoTo cmdConcluded
        End If
        v8app2 = mstationApp2.Application
        v8app2.Visible = True


        ' Walks the design files under the renamed folder, which now carry their new names after
        ' the file loop above.
        For Each strFiles As String In My.Computer.FileSystem.GetFiles(txtNewFolderName.Text, FileIO.SearchOption.SearchAllSubDirectories, "*.dgn")

            'open file
            Dim bModelUpdated As Boolean
            Try
                ' MsdV7ActionAskUser leaves the choice for V7-format files to the user, so this
                ' step can stop and wait for input.
                v8app2.OpenDesignFile(strFiles, False, MicroStationDGN.MsdV7Action.msdV7ActionAskUser)
                lblStatus.Text = "Fixing Reference Attachments: " & v8app2.ActiveDesignFile.Name
                bModelUpdated = False

                Application.DoEvents()
                For Each thisModel As MicroStationDGN.ModelReference In v8app2.ActiveDesignFile.Models()
                    For Each thisAttachment As MicroStationDGN.Attachment In thisModel.Attachments()
                        ' Only attachments that MicroStation reports as missing are changed, since
                        ' the folder and file renames are what break their paths. The model is
                        ' activated before its attachment is rewritten.
                        If thisAttachment.IsMissingFile = True Then
                            thisModel.Activate()
                            bModelUpdated = True
                            Dim newPath As String = Replace(thisAttachment.AttachName, txtOldPID.Text, txtNewPID.Text)
                            ' The deferred name takes effect when Rewrite is called on the next
                            ' line.
                            thisAttachment.SetAttachNameDeferred(newPath)
                            thisAttachment.Rewrite()
                        End If
                    Next

                Next
                If bModelUpdated = True Then
                    frmReport.lstReport.Items.Add("References Updated : " & strFiles)
                End If
                ' Every design file is saved and closed, whether or not any attachment in it
                ' changed.
                v8app2.ActiveDesignFile.Save()
                v8app2.ActiveDesignFile.Close()


            Catch ex As Exception
                ' A failure in any file is logged, and the loop moves on to the next file.
                frmReport.lstReport.Items.Add("ERROR: References NOT updated : " & strFiles)
            End Try

        Next

        lblStatus.Text = "Status: Closing MicroStation"

        ' Quit closes the COM-driven session, and the taskkill calls below then end any product
        ' processes that are still running.
        v8app2.Quit()
        v8app2 = Nothing

        Shell("Taskkill /im ustation.exe", AppWinStyle.MinimizedFocus, True)
        Shell("Taskkill /im geopak.exe", AppWinStyle.MinimizedFocus, True)
        Shell("Taskkill /im powergeopak.exe", AppWinStyle.MinimizedFocus, True)
        Shell("Taskkill /im BentleyView.exe", AppWinStyle.MinimizedFocus, True)
        Shell("Taskkill /im Navigator.exe", AppWinStyle.MinimizedFocus, True)
        Beep()
        lblStatus.Text = "Status: Process Complete"



' Reached on success and from each of the four stop points, so the report is always shown.
cmdConcluded:
        ' Every path that reaches this label tears down the analytics object once and then adds
        ' the closing line to the report.
        If prjUA IsNot Nothing Then
            prjUA.postAppKill()
            prjUA.tearDown()
            prjUA = Nothing
        End If
        frmReport.lstReport.Items.Add("Process Complete")
        frmReport.ShowDialog()

    End Sub

    ''' <summary>
    ''' Finds installed MicroStation and Power GEOPAK releases, stores their executable, workspace
    ''' and program paths, and sets the product flags. It closes the form when none of the required
    ''' products is found.
    ''' </summary>
    Private Sub frmChangePID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The predefined HKEY_LOCAL_MACHINE hive value that StdRegProv expects as its first
        ' argument.
        Const HKLM As Integer = &H80000002

        'Get Computer Name
        Dim strComputer As String = "."

        Dim objRegistry As Object
        Dim strRegistryPath As String
        Dim arrSubKeys() As Object
        Dim strSubKey As Object
        Dim strValue As String

        ' Late-bound WMI registry provider on the local machine ("."); EnumKey and GetStringValue
        ' return their results through their ByRef arguments.
        objRegistry = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\default:StdRegProv")
        'if on a x86 computer change path to "SOFTWARE\Bentley\Installed_Products"
        strRegistryPath = "SOFTWARE\Wow6432Node\Bentley\Installed_Products"
        objRegistry.EnumKey(HKLM, strRegistryPath, arrSubKeys)

        ' On Error Resume Next covers each subkey, so a subkey that lacks one of the values does
        ' not stop the scan.
        For Each strSubKey In arrSubKeys

            'Make the next statement the bypass the error and continue with the next line of code when an error occurs.
            On Error Resume Next
            objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "DisplayProductName", strValue)

            ' Display names are matched exactly. DisplayIcon is later used both as the existence
            ' test and as the program launched by btnChangePID_Click.
            If strValue = "MicroStation V8i (SELECTseries 3)" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "DisplayIcon", strPathMS3)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "WorkspacePath", strWSPathMS3)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "ProgramPath", strProgramPathMS3)

            ElseIf strValue = "MicroStation V8i (SELECTseries 4)" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "DisplayIcon", strPathMS4)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "WorkspacePath", strWSPathMS4)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "ProgramPath", strProgramPathMS4)

            ElseIf strValue = "Power GEOPAK V8i (SELECTseries 2)" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "DisplayIcon", strPathPG2)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "WorkspacePath", strWSPathPG2)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "ProgramPath", strProgramPathPG2)

            ElseIf strValue = "Power GEOPAK V8i (SELECTseries 3)" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "DisplayIcon", strPathPG3)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "WorkspacePath", strWSPathPG3)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "ProgramPath", strProgramPathPG3)

            ElseIf strValue = "Power GEOPAK V8i (SELECTseries 4)" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "DisplayIcon", strPathPG4)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "WorkspacePath", strWSPathPG4)
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "ProgramPath", strProgramPathPG4)
            End If
            On Error GoTo 0
        Next

        'Next section checks for GEOPAK install paths
        objRegistry = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\default:StdRegProv")
        strRegistryPath = "SOFTWARE\Wow6432Node\Bentley\GEOPAK" 'if on a x86 computer change path to "SOFTWARE\Bentley\GEOPAK"
        ' If the GEOPAK key cannot be enumerated, control jumps to lblConcluded and this whole
        ' loop is skipped. GoTo -1 clears the active error so that later handlers work.
        On Error GoTo lblConcluded
        objRegistry.EnumKey(HKLM, strRegistryPath, arrSubKeys)
        On Error GoTo 0
        On Error GoTo -1

        For Each strSubKey In arrSubKeys

            'Get the PathName value
            ' Make the next statement ignore errors
            On Error Resume Next
            objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "PathName", strValue)
            ' Like treats "(" and ")" as plain characters, so this matches any PathName that
            ' contains the series text; that same PathName is then stored in the matching series
            ' variable.
            If strValue Like "*(SELECTseries 2)*" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "PathName", strProgramPathGK2)
            ElseIf strValue Like "*(SELECTseries 3)*" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "PathName", strProgramPathGK3)
            ElseIf strValue Like "*(SELECTseries 4)*" Then
                objRegistry.GetStringValue(HKLM, strRegistryPath & "\" & strSubKey, "PathName", strProgramPathGK4)
            End If
            On Error GoTo 0
        Next

lblConcluded:
        On Error GoTo 0
        On Error GoTo -1


        'search for MSLOCA.CFG only on MicroStation 8.5 and higher installs
        If My.Computer.FileSystem.FileExists(strPathMS3) Then
            strMsLocalCFG = strProgramPathMS3 & "config\mslocal.cfg"
            ' The config path is stored with forward slashes.
            strMsLocalCFG = Replace(strMsLocalCFG, "\", "/")
            binMicroStationSS3 = True
            ' GEOPAK flags are set only inside the two MicroStation checks; the Power GEOPAK
            ' checks below set only their own flag.
            If My.Computer.FileSystem.FileExists(strProgramPathGK2 & "bin\geopak.exe") Then
                binGEOPAKSS2 = True
            End If

            If My.Computer.FileSystem.FileExists(strProgramPathGK3 & "bin\geopak.exe") Then
                binGEOPAKSS3 = True
            End If

            If My.Computer.FileSystem.FileExists(strProgramPathGK4 & "bin\geopak.exe") Then
                binGEOPAKSS4 = True
            End If

        End If


        If My.Computer.FileSystem.FileExists(strPathMS4) Then
            strMsLocalCFG = strProgramPathMS4 & "config\mslocal.cfg"
            strMsLocalCFG = Replace(strMsLocalCFG, "\", "/")
            binMicroStationSS4 = True
            If My.Computer.FileSystem.FileExists(strProgramPathGK2 & "bin\geopak.exe") Then
                binGEOPAKSS2 = True
            End If

            If My.Computer.FileSystem.FileExists(strProgramPathGK3 & "bin\geopak.exe") Then
                binGEOPAKSS3 = True
            End If

            If My.Computer.FileSystem.FileExists(strProgramPathGK4 & "bin\geopak.exe") Then
                binGEOPAKSS4 = True
            End If

        End If
        If My.Computer.FileSystem.FileExists(strPathPG2) Then
            strMsLocalCFG = strProgramPathPG2 & "config\mslocal.cfg"
            strMsLocalCFG = Replace(strMsLocalCFG, "\", "/")
            binPowerGEOPAKSS2 = True

        End If
        If My.Computer.FileSystem.FileExists(strPathPG3) Then
            strMsLocalCFG = strProgramPathPG3 & "config\mslocal.cfg"
            strMsLocalCFG = Replace(strMsLocalCFG, "\", "/")
            binPowerGEOPAKSS3 = True

        End If
        If My.Computer.FileSystem.FileExists(strPathPG4) Then
            strMsLocalCFG = strProgramPathPG4 & "config\mslocal.cfg"
            strMsLocalCFG = Replace(strMsLocalCFG, "\", "/")
            binPowerGEOPAKSS4 = True

        End If

        ' None of the five launchable products was found. Close does not end this method, so the
        ' lines below still run.
        If binMicroStationSS3 = False And binMicroStationSS4 = False And binPowerGEOPAKSS2 = False And binPowerGEOPAKSS3 = False And binPowerGEOPAKSS4 = False Then
            MsgBox("The required software cannot be found." & vbCrLf & vbCrLf & "Please install either:MicroStation V8i (SELECTseries 3 or 4)" & vbCrLf & "or" & vbCrLf & "PowerGEOPAK V8i (SELECTseries 2, 3, or 4)" & vbCrLf & vbCrLf & "The application will now close.")
            Me.Close()
        End If

        txtNewPCFName.Text = ""
        txtNewFolderName.Text = ""

        ' Registers the open event with the analytics object and tears it down at once; nothing
        ' here is kept beyond this method.
        Dim prjUA As New cUAMeasure 'initialize the analytics object
        If GAnalyticsCheck() Then prjUA = registerUA("ChangePID.Open")

        If prjUA Is Nothing Then Exit Sub
        prjUA.postAppKill()
        prjUA.tearDown()
        prjUA = Nothing

    End Sub

    ''' <summary>
    ''' The new names keep everything before the first occurrence of the old PID and then append the
    ''' new PID. For example, "I:\Projects\12345 Main St.pcf" becomes "I:\Projects\67890.pcf". The
    ''' old PID must appear in both paths; otherwise the user is told and the box is cleared.
    ''' </summary>
    Private Sub chkDescription_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDescription.CheckedChanged
        ' Checking the box requires a new PID and an old PID found in both the PCF path and the
        ' folder path; otherwise the box is turned off again.
        If chkDescription.Checked = True Then
            If txtNewPID.Text = "" Then
                Beep()
                MsgBox("Enter the new PID number before using this function")
                chkDescription.Checked = False
                Exit Sub
            End If

            Dim pos As Integer
            Dim RemoveDescription As String
            pos = InStr(txtPCF.Text, txtOldPID.Text)
            ' Or evaluates both InStr calls; either one returning 0 rejects the request.
            If pos = 0 Or InStr(txtFolderName.Text, txtOldPID.Text) = 0 Then
                Beep()
                MsgBox("The old PID number must be part of the PCF file and folder names to use this function")
                chkDescription.Checked = False
                Exit Sub
            End If
            ' Left with pos - 1 keeps everything before the first occurrence of the old PID,
            ' including its folder path.
            RemoveDescription = Microsoft.VisualBasic.Left(txtPCF.Text, pos - 1)
            RemoveDescription = RemoveDescription & txtNewPID.Text & ".pcf"
            txtNewPCFName.Text = RemoveDescription

            pos = InStr(txtFolderName.Text, txtOldPID.Text)
            RemoveDescription = Microsoft.VisualBasic.Left(txtFolderName.Text, pos - 1)
            RemoveDescription = RemoveDescription & txtNewPID.Text
            txtNewFolderName.Text = RemoveDescription
        Else
            If txtNewPID.Text = "" Then
                Exit Sub
            End If

            txtNewPCFName.Text = Replace(txtPCF.Text, txtOldPID.Text, txtNewPID.Text)
            txtNewFolderName.Text = Replace(txtFolderName.Text, txtOldPID.Text, txtNewPID.Text)

        End If

    End Sub

    ''' <summary>
    ''' Resets the proposed PCF name to the current path and decides whether description removal is
    ''' offered.
    ''' </summary>
    Private Sub txtPCF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPCF.TextChanged
        txtNewPCFName.Text = txtPCF.Text
        Dim arrSplit As String()
        ' Splitting on "." and taking the first piece cuts the path at its first dot, wherever
        ' that is. Example: "I:\P\12345.pcf" gives "I:\P\12345", and its last five characters
        ' "12345" match "#####", so the checkbox is disabled. "I:\P\12345 Main.pcf" ends in "
        ' Main", so the checkbox is enabled.
        arrSplit = Split(txtPCF.Text, ".")
        Dim RemoveExtension As String
        RemoveExtension = arrSplit(LBound(arrSplit))
        Dim RemoveDescription As String
        RemoveDescription = Microsoft.VisualBasic.Right(RemoveExtension, 5)

        If RemoveDescription Like "#####" Then
            chkDescription.Enabled = False
        Else
            chkDescription.Enabled = True
        End If

    End Sub

    Private Sub txtProjectFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolderName.TextChanged
        ' A folder change from either btnPCF_Click or btnFolder_Click resets the proposed folder
        ' name to the current one.
        txtNewFolderName.Text = txtFolderName.Text

    End Sub

    ''' <summary>
    ''' Rebuilds both proposed names by plain substitution, which replaces names built by
    ''' chkDescription while leaving the checkbox checked.
    ''' </summary>
    Private Sub txtNewPID_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewPID.Leave
        If txtNewPID.Text = "" Then
            Exit Sub
        End If

        If txtPCF.Text = "" Then
            Beep()
            MsgBox("Please select the PCF file")
            txtNewPID.Text = ""
        Else
            ' Replace swaps every occurrence of the old PID, including occurrences in parent
            ' folders. Example: "I:\12345\12345.pcf" with new PID 67890 gives
            ' "I:\67890\67890.pcf".
            txtNewPCFName.Text = Replace(txtPCF.Text, txtOldPID.Text, txtNewPID.Text)
            txtNewFolderName.Text = Replace(txtFolderName.Text, txtOldPID.Text, txtNewPID.Text)
        End If

    End Sub

    Private Sub txtNewPID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewPID.TextChanged
        If txtNewPID.Text = "" Then
            Exit Sub
        End If

        ' IsNumeric also accepts signs, decimal points and exponents, so this check alone does not
        ' limit the PID to digits.
        If Not IsNumeric(txtNewPID.Text) Then
            Beep()
            MsgBox("PID Numbers must be numeric")
            ' Clearing the text fires this handler again, and that second call returns at the
            ' empty-text check.
            txtNewPID.Text = ""
            Exit Sub
        End If


    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim strInstructions As String
        strInstructions = "1. Select the PCF file for the project" & vbCrLf
        strInstructions = strInstructions & "2. Key in the New PID Number" & vbCrLf
        strInstructions = strInstructions & "3. Toggle on Remove Description if desired." & vbCrLf
        strInstructions = strInstructions & "4. select change PID to initiate the process."

        MsgBox(strInstructions)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Showing the box through Visible keeps it modeless, so the main form stays usable while
        ' it is open.
        AboutBox1.Visible = True
        AboutBox1.Activate()
    End Sub

    Private Sub radioRemove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace
