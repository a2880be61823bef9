Namespace MSXML2
''' <summary>
''' Only createElement is declared, and it returns Object, so results are late-bound.
''' </summary>
Public Interface DOMDocument60
    Function createElement(ByVal tagName As String) As Object
End Interface
End Namespace
