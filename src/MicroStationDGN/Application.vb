Namespace MicroStationDGN
''' <summary>
''' Every member comes from _Application, which cStubApplication implements.
''' </summary>
Public Interface Application
    Inherits _Application
End Interface
End Namespace
