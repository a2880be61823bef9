Imports System.Runtime.InteropServices

Namespace MSXML2
''' <summary>
''' Declares the server-side HTTP request interface so COM calls can go through it and its inherited
''' base interface. Each member is matched to the COM object by its dispatch id; strings are passed
''' as BSTRs and optional Object arguments as VARIANTs. A caller opens a request, sets headers and
''' then sends it, and can read or change per-request settings keyed by SERVERXMLHTTP_OPTION.
''' </summary>
<ComImport(), TypeIdentifier(), Guid("2E01311B-C322-4B0A-BD77-B90CFDC8DCE7")> _
Public Interface IServerXMLHTTPRequest2
    Inherits IServerXMLHTTPRequest

    <DispId(1)> _
    Sub open(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal bstrMethod As String, <[In](), MarshalAs(UnmanagedType.BStr)> ByVal bstrUrl As String, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal varAsync As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal bstrUser As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal bstrPassword As Object)
    <DispId(2)> _
    Sub setRequestHeader(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal bstrHeader As String, <[In](), MarshalAs(UnmanagedType.BStr)> ByVal bstrValue As String)
    <DispId(5)> _
    Sub send(<[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal varBody As Object)
    <DispId(17)> _
    Function getOption(<[In]()> ByVal [option] As SERVERXMLHTTP_OPTION) As <MarshalAs(UnmanagedType.Struct)> Object
    <DispId(18)> _
    Sub setOption(<[In]()> ByVal [option] As SERVERXMLHTTP_OPTION, <[In](), MarshalAs(UnmanagedType.Struct)> ByVal value As Object)
End Interface

''' <summary>
''' Keys for getOption and setOption; the numbers must match the values the COM library expects.
''' </summary>
<TypeIdentifier("f5078f18-c551-11d3-89b9-0000f81fe221", "MSXML2.SERVERXMLHTTP_OPTION")> _
Public Enum SERVERXMLHTTP_OPTION As Integer
    SXH_OPTION_URL = -1
    SXH_OPTION_URL_CODEPAGE = 0
    SXH_OPTION_ESCAPE_PERCENT_IN_URL = 1
    SXH_OPTION_IGNORE_SERVER_SSL_CERT_ERROR_FLAGS = 2
    SXH_OPTION_SELECT_CLIENT_SSL_CERT = 3
End Enum
End Namespace
