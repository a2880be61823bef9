Imports System.Runtime.InteropServices

Namespace SHDocVw
''' <summary>
''' Declares the intermediate browser interface between the base browser interface and IWebBrowser2,
''' adding only the default Name property at dispatch id 0.
''' </summary>
<ComImport()> _
<System.Reflection.DefaultMember("Name")> _
<Guid("0002DF05-0000-0000-C000-000000000046")> _
<TypeIdentifier()> _
Public Interface IWebBrowserApp
    Inherits SHDocVw.IWebBrowser
    <DispId(0)> ReadOnly Property Name() As <MarshalAs(UnmanagedType.BStr)> String
End Interface
End Namespace
