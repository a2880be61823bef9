Namespace MicroStationDGN
''' <summary>
''' Callers can only enumerate it; cStubDesignFile's Models always holds exactly one model.
''' </summary>
Public Interface ModelReferences
    Inherits IEnumerable
End Interface
End Namespace
