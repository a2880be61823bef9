' Stand-in for MSXML2's ServerXMLHTTP (Windows COM, not on these machines): it sends the request
' for real with System.Net and keeps the status of the answer.
Namespace MSXML2
<Runtime.InteropServices.ProgId("MSXML2.ServerXMLHTTP.6.0")> _
Public Class cServerXMLHTTP
    Implements IServerXMLHTTPRequest2
    Private objRequest As Net.HttpWebRequest
    Private intStatus As Integer

    Public Sub open(ByVal bstrMethod As String, ByVal bstrUrl As String, ByVal varAsync As Object, ByVal bstrUser As Object, ByVal bstrPassword As Object) Implements IServerXMLHTTPRequest2.open
        objRequest = CType(Net.WebRequest.Create(bstrUrl), Net.HttpWebRequest)
        objRequest.Method = bstrMethod
    End Sub

    Public Sub setRequestHeader(ByVal bstrHeader As String, ByVal bstrValue As String) Implements IServerXMLHTTPRequest2.setRequestHeader
        ' System.Net takes Content-Type only through its own property.
        If bstrHeader = "Content-Type" Then
            objRequest.ContentType = bstrValue
        Else
            objRequest.Headers(bstrHeader) = bstrValue
        End If
    End Sub

    Public Sub send(ByVal varBody As Object) Implements IServerXMLHTTPRequest2.send
        If varBody IsNot Nothing Then
            Dim binBody As Byte() = Text.Encoding.UTF8.GetBytes(CStr(varBody))
            Using objStream As IO.Stream = objRequest.GetRequestStream()
                objStream.Write(binBody, 0, binBody.Length)
            End Using
        End If
        ' An answer with an error status is kept like any other; no answer at all raises the error.
        Try
            Using objResponse As Net.HttpWebResponse = CType(objRequest.GetResponse(), Net.HttpWebResponse)
                intStatus = objResponse.StatusCode
            End Using
        Catch ex As Net.WebException When ex.Response IsNot Nothing
            intStatus = CType(ex.Response, Net.HttpWebResponse).StatusCode
        End Try
    End Sub

    Public ReadOnly Property status() As Integer Implements IServerXMLHTTPRequest.status
        Get
            Return intStatus
        End Get
    End Property

    Public Function getOption(ByVal [option] As SERVERXMLHTTP_OPTION) As Object Implements IServerXMLHTTPRequest2.getOption
        Throw New NotSupportedException("getOption")
    End Function

    Public Sub setOption(ByVal [option] As SERVERXMLHTTP_OPTION, ByVal value As Object) Implements IServerXMLHTTPRequest2.setOption
        Throw New NotSupportedException("setOption")
    End Sub
End Class
End Namespace
