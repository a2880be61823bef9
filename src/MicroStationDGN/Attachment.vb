Namespace MicroStationDGN
Public Interface Attachment
    ReadOnly Property IsMissingFile() As Boolean
    ReadOnly Property AttachName() As String
    ''' <summary>
    ''' In cStubAttachment the deferred name is only recorded, and Rewrite is what applies it.
    ''' </summary>
    Sub SetAttachNameDeferred(ByVal NewValue As String)
    Sub Rewrite()
End Interface
End Namespace
