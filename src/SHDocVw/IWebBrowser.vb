Namespace SHDocVw
''' <summary>
''' No members are declared, so nothing can be called through this type.
''' </summary>
Public Interface IWebBrowser
End Interface
End Namespace
