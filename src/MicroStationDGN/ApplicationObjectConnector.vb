Namespace MicroStationDGN
Public Interface ApplicationObjectConnector
    ReadOnly Property Application() As Application
End Interface

Public Interface Application
    Inherits _Application
End Interface

Public Interface DesignFile
    ReadOnly Property Name() As String
    ReadOnly Property Models() As ModelReferences
    Sub Save()
    Sub Close()
End Interface

Public Interface ModelReferences
    Inherits IEnumerable
End Interface

Public Interface ModelReference
    ReadOnly Property Attachments() As Attachments
    Sub Activate()
End Interface

Public Interface Attachments
    Inherits IEnumerable
End Interface

Public Interface Attachment
    ReadOnly Property IsMissingFile() As Boolean
    ReadOnly Property AttachName() As String
    Sub SetAttachNameDeferred(ByVal NewValue As String)
    Sub Rewrite()
End Interface
End Namespace
