Namespace WindowsApplication1
''' <summary>
''' Posts Google Analytics Measurement Protocol hits for one page of the program: its view, then
''' its closing event.
''' </summary>
Public Class cUAMeasure
    Public browser As New cUABrowser
    Private strPage As String 'page of the posted view, empty until one is posted
    Private strHit As String  'parameters that every hit of this page carries

    Public Sub postAppView(ByVal page As String)
        strPage = page
        strHit = "v=1&tid=" & Uri.EscapeDataString(getUACode()) & "&cid=" & Uri.EscapeDataString(getUserHash()) & _
            "&an=" & Uri.EscapeDataString(getName()) & "&av=" & Uri.EscapeDataString(getVersion())
        browser.post(strHit & "&t=screenview&cd=" & Uri.EscapeDataString(page))
    End Sub

    Public Sub postAppKill()
        If strPage = "" Then Exit Sub
        browser.post(strHit & "&t=event&ec=" & Uri.EscapeDataString(strPage) & "&ea=AppKill")
    End Sub

    Public Sub tearDown()
        browser.request = Nothing
    End Sub
End Class

''' <summary>
''' Sends the hits through MSXML2's ServerXMLHTTP; isOk tells whether the last one was taken.
''' </summary>
Public Class cUABrowser
    Public request As MSXML2.IServerXMLHTTPRequest2
    Public isOk As Boolean

    Public Sub post(ByVal strBody As String)
        isOk = False
        Try
            If request Is Nothing Then request = CreateObject("MSXML2.ServerXMLHTTP.6.0")
            request.open("POST", My.Settings.UACollectUrl, False, Nothing, Nothing)
            request.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            request.send(strBody)
            isOk = (request.status = 200)
        Catch ex As Exception
            'no answer: the hit is lost and the program goes on
        End Try
    End Sub
End Class
End Namespace
