Namespace MicroStationDGN
Public Interface ModelReference
    ''' <summary>
    ''' cStubModel builds a new collection on each read, with one attachment per design-file line.
    ''' </summary>
    ReadOnly Property Attachments() As Attachments
    Sub Activate()
End Interface
End Namespace
