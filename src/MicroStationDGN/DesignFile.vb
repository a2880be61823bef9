Namespace MicroStationDGN
Public Interface DesignFile
    ReadOnly Property Name() As String
    ReadOnly Property Models() As ModelReferences
    ''' <summary>
    ''' In cStubDesignFile, Save writes back the lines that Rewrite changed, and Close does nothing.
    ''' </summary>
    Sub Save()
    Sub Close()
End Interface
End Namespace
