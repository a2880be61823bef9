' Stand-in for MicroStation's automation objects (MicroStation is a CAD system, not on these
' machines). A design file here is a text file whose lines each name one reference attachment by
' its path. It has one model, and an attachment is missing when no file is at its path.
' GetObject finds the automation object while the program stand-in has it registered.
Namespace MicroStationDGN
<Runtime.InteropServices.ProgId("MicroStationDGN.ApplicationObjectConnector")> _
Public Class cStubConnector
    Implements ApplicationObjectConnector
    Friend Shared ReadOnly strRegistered As String = IO.Path.Combine(IO.Path.GetTempPath(), "MicroStationDGN.registered")
    Private objApplication As New cStubApplication

    Public Sub New()
        If Not IO.File.Exists(strRegistered) Then Throw New InvalidOperationException("MicroStation is not running")
    End Sub

    Public ReadOnly Property Application() As Application Implements ApplicationObjectConnector.Application
        Get
            Return objApplication
        End Get
    End Property
End Class

Public Class cStubApplication
    Implements Application
    Private objActiveDesignFile As DesignFile
    Private binVisible As Boolean

    Public ReadOnly Property ActiveDesignFile() As DesignFile Implements _Application.ActiveDesignFile
        Get
            Return objActiveDesignFile
        End Get
    End Property

    Public Function OpenDesignFile(ByVal DesignFileName As String, ByVal [ReadOnly] As Boolean, Optional ByVal V7Action As MsdV7Action = MsdV7Action.msdV7ActionAskUser) As DesignFile Implements _Application.OpenDesignFile
        objActiveDesignFile = New cStubDesignFile(DesignFileName)
        Return objActiveDesignFile
    End Function

    ' There is no window to show.
    Public Property Visible() As Boolean Implements _Application.Visible
        Get
            Return binVisible
        End Get
        Set(ByVal value As Boolean)
            binVisible = value
        End Set
    End Property

    Public Sub Quit() Implements _Application.Quit
        objActiveDesignFile = Nothing
        IO.File.Delete(cStubConnector.strRegistered)
    End Sub
End Class

Public Class cStubCollection
    Inherits Generic.List(Of Object)
    Implements ModelReferences, Attachments
End Class

Public Class cStubDesignFile
    Implements DesignFile
    Private strPath As String
    Private lstLines As Generic.List(Of String)

    Public Sub New(ByVal strFile As String)
        strPath = strFile
        lstLines = New Generic.List(Of String)(IO.File.ReadAllLines(strFile))
    End Sub

    Public ReadOnly Property Name() As String Implements DesignFile.Name
        Get
            Return IO.Path.GetFileName(strPath)
        End Get
    End Property

    Public ReadOnly Property Models() As ModelReferences Implements DesignFile.Models
        Get
            Dim colModels As New cStubCollection
            colModels.Add(New cStubModel(lstLines))
            Return colModels
        End Get
    End Property

    Public Sub Save() Implements DesignFile.Save
        IO.File.WriteAllLines(strPath, lstLines)
    End Sub

    ' The lines were read when the file opened, so nothing is held open.
    Public Sub Close() Implements DesignFile.Close
    End Sub
End Class

Public Class cStubModel
    Implements ModelReference
    Private lstLines As Generic.List(Of String)

    Public Sub New(ByVal lstFileLines As Generic.List(Of String))
        lstLines = lstFileLines
    End Sub

    Public ReadOnly Property Attachments() As Attachments Implements ModelReference.Attachments
        Get
            Dim colAttachments As New cStubCollection
            For i As Integer = 0 To lstLines.Count - 1
                colAttachments.Add(New cStubAttachment(lstLines, i))
            Next
            Return colAttachments
        End Get
    End Property

    ' The only model is always the active one.
    Public Sub Activate() Implements ModelReference.Activate
    End Sub
End Class

Public Class cStubAttachment
    Implements Attachment
    Private lstLines As Generic.List(Of String)
    Private intLine As Integer
    Private strNewName As String

    Public Sub New(ByVal lstFileLines As Generic.List(Of String), ByVal intIndex As Integer)
        lstLines = lstFileLines
        intLine = intIndex
    End Sub

    Public ReadOnly Property AttachName() As String Implements Attachment.AttachName
        Get
            Return lstLines(intLine)
        End Get
    End Property

    Public ReadOnly Property IsMissingFile() As Boolean Implements Attachment.IsMissingFile
        Get
            Return Not IO.File.Exists(AttachName)
        End Get
    End Property

    Public Sub SetAttachNameDeferred(ByVal NewValue As String) Implements Attachment.SetAttachNameDeferred
        strNewName = NewValue
    End Sub

    ' The new name takes effect in the design file's lines; Save writes them.
    Public Sub Rewrite() Implements Attachment.Rewrite
        If strNewName IsNot Nothing Then lstLines(intLine) = strNewName
    End Sub
End Class
End Namespace
