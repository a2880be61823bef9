<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Namespace WindowsApplication1
''' <summary>
''' Runs the tests as the README's start command runs the program: from the repository root, with
''' a copy of the stand-in registry, and with nothing left of an earlier run in the globals. The user
''' has declined analytics today, so the program neither asks nor posts.
''' </summary>
Friend Module Fixture
    Friend strRoot As String

    Friend Sub Init()
        If strRoot Is Nothing Then
            strRoot = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
            Dim strRegistry As String = NewFolder()
            FileIO.FileSystem.CopyDirectory(IO.Path.Combine(strRoot, "stubs/registry/LocalMachine"), IO.Path.Combine(strRegistry, "LocalMachine"))
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", strRegistry)
        End If
        Environment.CurrentDirectory = strRoot
        binNORVERIO_PROJECTDATA = False
        binMicroStationSS4 = False
        strPathMS4 = Nothing
        BoolOptIn = False
        WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", "False")
        WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now())
    End Sub

    Friend Function NewFolder() As String
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ' Writes a PCF holding the lines given, in a "pcf" folder of its own, and returns its path.
    Friend Function NewPCF(ByVal strName As String, ByVal ParamArray arrLines() As String) As String
        Dim strFile As String = IO.Path.Combine(NewFolder(), "pcf", strName)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFile))
        IO.File.WriteAllLines(strFile, arrLines)
        Return strFile
    End Function

    ' Picks strPCF through the PCF button's dialog.
    Friend Sub PickPCF(ByVal frm As frmChangePID, ByVal strPCF As String)
        Dim dlg As New cDialogs(cDialogs.Pick(strPCF, "Open"))
        frm.btnPCF.PerformClick()
        Assert.True(dlg.Done)
    End Sub

    ' Keys the new PID, then leaves the field as a user does.
    Friend Sub KeyNewPID(ByVal frm As frmChangePID, ByVal strPID As String)
        frm.txtNewPID.Focus()
        frm.txtNewPID.Text = strPID
        frm.btnChangePID.Focus()
    End Sub

    ' Shows a main window, as the program's start does.
    Friend Function Open() As frmChangePID
        Init()
        Dim frm As New frmChangePID
        frm.Show()
        Return frm
    End Function
End Module

''' <summary>
''' Answers, in turn, each modal window that the program opens, from a timer on the test's thread.
''' Texts holds the text of every message box answered.
''' </summary>
Friend Class cDialogs
    Private WithEvents tmrAnswer As New Timer With {.Interval = 50}
    Private ReadOnly queAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly setSeen As New HashSet(Of Form)
    Friend ReadOnly Texts As New List(Of String)

    Friend Sub New(ByVal ParamArray arrAnswers() As Action(Of Form))
        For Each objAnswer As Action(Of Form) In arrAnswers
            queAnswers.Enqueue(objAnswer)
        Next
        tmrAnswer.Start()
    End Sub

    Friend ReadOnly Property Done() As Boolean
        Get
            Return queAnswers.Count = 0
        End Get
    End Property

    Private Sub tmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnswer.Tick
        For Each frm As Form In Application.OpenForms
            If frm.Modal AndAlso frm.Visible AndAlso setSeen.Add(frm) Then
                Dim fldText = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If fldText IsNot Nothing Then Texts.Add(CStr(fldText.GetValue(frm)))
                ' Answered later from the message loop, so that a window it opens is answered too.
                frm.BeginInvoke(queAnswers.Dequeue(), frm)
                If queAnswers.Count = 0 Then tmrAnswer.Stop()
                Exit For
            End If
        Next
    End Sub

    ' Clicks the button whose text is strButton.
    Friend Shared Function Press(ByVal strButton As String) As Action(Of Form)
        Return Sub(frm) Find(Of Button)(frm, Function(btn) btn.Text.Replace("&", "") = strButton).PerformClick()
    End Function

    ' Keys strPath into a file dialog's name box, then clicks strButton.
    Friend Shared Function Pick(ByVal strPath As String, ByVal strButton As String) As Action(Of Form)
        Return Sub(frm)
                   Find(Of ComboBox)(frm, Function(cbo) cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strPath
                   Press(strButton)(frm)
               End Sub
    End Function

    Private Shared Function Find(Of T As Control)(ByVal ctlParent As Control, ByVal fits As Func(Of T, Boolean)) As T
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl Is T AndAlso fits(CType(ctl, T)) Then Return CType(ctl, T)
            Dim ctlFound As T = Find(ctl, fits)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function
End Class
End Namespace
