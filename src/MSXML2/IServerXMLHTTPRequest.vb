Namespace MSXML2
Public Interface IServerXMLHTTPRequest
    ''' <summary>
    ''' cServerXMLHTTP returns the status kept by its last send, which is 0 until an answer arrives.
    ''' </summary>
    ReadOnly Property status() As Integer
End Interface
End Namespace
