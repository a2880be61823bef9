Imports System.Runtime.InteropServices

Namespace SHDocVw
''' <summary>
''' Declares the browser automation interface, extending the inherited browser interfaces with
''' window, navigation and state members addressed by dispatch id. Name is the default member and
''' shadows the base property that has the same dispatch id 0.
''' </summary>
<ComImport()> _
<Guid("D30C1661-CDAF-11D0-8A3E-00C04FC9E26E")> _
<System.Reflection.DefaultMember("Name")> _
<TypeIdentifier()> _
Public Interface IWebBrowser2
    Inherits SHDocVw.IWebBrowserApp
    <DispId(200)> ReadOnly Property Application() As <MarshalAs(UnmanagedType.IDispatch)> Object
    <DispId(212)> ReadOnly Property Busy() As Boolean
    <DispId(300)> Sub Quit()
    <DispId(0)> Shadows ReadOnly Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(402)> Property Visible() As Boolean
    <DispId(406)> Property MenuBar() As Boolean
    ''' <summary>
    ''' Every argument is a VARIANT passed by reference, and all but URL may be left out.
    ''' </summary>
    <DispId(500)> Sub Navigate2(<[In](), MarshalAs(UnmanagedType.Struct)> ByRef URL As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByRef Flags As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByRef TargetFrameName As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByRef PostData As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByRef Headers As Object)
    <DispId(-525)> ReadOnly Property ReadyState() As tagREADYSTATE
    <DispId(555)> Property AddressBar() As Boolean
    <DispId(556)> Property Resizable() As Boolean
End Interface
End Namespace
