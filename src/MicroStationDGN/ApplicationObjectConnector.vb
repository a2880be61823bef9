Namespace MicroStationDGN
Public Interface ApplicationObjectConnector
    ''' <summary>
    ''' cStubConnector returns the single cStubApplication it made, so every read gives the same
    ''' object.
    ''' </summary>
    ReadOnly Property Application() As Application
End Interface
End Namespace
