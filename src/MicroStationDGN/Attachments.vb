Namespace MicroStationDGN
''' <summary>
''' Callers can only enumerate it; cStubCollection backs it with a List of Object.
''' </summary>
Public Interface Attachments
    Inherits IEnumerable
End Interface
End Namespace
