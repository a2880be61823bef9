Namespace WindowsApplication1
''' <summary>
''' Handles consent and identity for usage tracking. GAnalyticsCheck decides from the network
''' domain, the registry and a prompt whether the user has opted in, and stores the answer and its
''' time under a current-user registry key. getUserHash builds a user id as an HMAC-SHA1 of the
''' computer and user names, using an MSXML element for base64 in both directions. registerUA posts
''' an application view, and the small getters supply fixed values. tempValue is cleared before the
''' consent dialog and read after it closes.
''' </summary>
Module UA

    Public Const HKEY_CURRENT_USER As Long = &H80000001
    Public BoolOptIn As Boolean
    Public tempValue As String
    ''' <summary>
    ''' Creates the measurement object and posts one view for page before returning it, whether or
    ''' not its browser reports success.
    ''' </summary>
    Public Function registerUA(ByVal page As String) As cUAMeasure
        'This is called at app start.

        Dim ua As New cUAMeasure

        ua.postAppView(page)

        If ua.browser.isOk = False Then
            'Stop flag is set by the timer function

        End If

        Return ua
    End Function

    Public Function getUACode() As String
        Return "UA-00000000-0"
    End Function
    Public Function getVersion() As String
        Return "ChangePID." + String.Format("v{0}", My.Application.Info.Version.ToString())
    End Function
    Public Function getUserHash() As String
        Dim data As String

        ' Computer name followed directly by user name with no separator, so the id changes if
        ' either one changes.
        data = Environ("computername") & Environ("username")
        getUserHash = encryptSha1(getSalt, data)
    End Function

    Public Function getSalt() As String
        'hard coded
        getSalt = "SALT_PLACEHOLDER"
    End Function

    Public Function getName() As String
        getName = "ODOTcadd.ChangePID"
    End Function

    Public Function WriteReg(ByVal sKey As String, ByVal strValueName As String, ByVal strValue As String) As String

        ' CreateSubKey makes sure the key path exists before SetValue writes the string under it;
        ' the handle is closed at once.
        My.Computer.Registry.CurrentUser.CreateSubKey(sKey).Close()
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & sKey, strValueName, strValue)

        Return ""
    End Function

    Public Function GetReg(ByVal sKey As String, ByVal strValueName As String) As String
        Dim sVal As String
        sVal = ""

        ' A missing key or value comes back as Nothing, and an empty string is returned in that
        ' case.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & sKey, strValueName, Nothing) Is Nothing Then
        Else
            sVal = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & sKey, strValueName, Nothing)
        End If

        Return sVal
    End Function

    ''' <summary>
    ''' Maps the dialog result to 6 or 7, the message box Yes and No codes; any tempValue other than
    ''' 6 counts as No.
    ''' </summary>
    Public Function PromptAllowTracking() As String
        tempValue = ""
        Dim frm As frmGA = New frmGA
        frm.ShowDialog(frmChangePID)
        frm.Dispose()
        If tempValue = "6" Then
            Return "6"
        Else
            Return "7"
        End If

    End Function

    ''' <summary>
    ''' Returns whether tracking is allowed and sets BoolOptIn to match. It may show the consent
    ''' prompt and update the stored choice and TimeStamp.
    ''' </summary>
    Public Function GAnalyticsCheck() As Boolean
        'UA Bool then Setting Bool


        'False = Nothing Done
        GAnalyticsCheck = False

        'True Bypass the question and enable
        If Environ("USERDNSDOMAIN") = "INTRANET.EXAMPLE" Then
            BoolOptIn = True
            WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", "True")
            WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now())
            GoTo Written
        End If


        'True If they quickly clicked yes in the failed ga script run during startup
        If BoolOptIn = True Then
            GoTo Written
        End If

        ' A stored False is kept for only five days. For example, a TimeStamp three days old
        ' leaves the user opted out without asking, while one five or more days old asks again.
        ' DateDiff with d counts calendar-day boundaries, not full 24-hour spans.
        If GetReg("Software\NORVERIO\CADD\Analytics", "boolOptIn") = "False" Then
            'Check if over value of settings updatepoll
            'in days

            Dim t As Date
            Dim t2 As String
            Dim i As Integer
            t = Now
            t2 = GetReg("Software\NORVERIO\CADD\Analytics", "TimeStamp")
            i = DateDiff("d", CDate(t2), t)
            If i >= 5 Then
                'poll again
                If PromptAllowTracking() = "6" Then
                    'Yes I want to help
                    BoolOptIn = True
                    WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", "True")
                    WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now())
                Else
                    BoolOptIn = False
                    WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", "False")
                    WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now())
                End If
            Else
                'Its false just leave it
                BoolOptIn = False
            End If

        ElseIf GetReg("Software\NORVERIO\CADD\Analytics", "boolOptIn") = "True" Then
            'Then Do nothing, its true
            BoolOptIn = True

        Else

            ' No stored answer, or any value other than True or False, prompts the user and
            ' records the choice with the current time.
            If PromptAllowTracking() = "6" Then
                'Yes I want to help
                BoolOptIn = True
                WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", "True")
                WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now())
            Else
                BoolOptIn = False
                WriteReg("Software\NORVERIO\CADD\Analytics", "boolOptIn", "False")
                WriteReg("Software\NORVERIO\CADD\Analytics", "TimeStamp", Now())
            End If

        End If

Written:

        If BoolOptIn = True Then
            'Yes
            GAnalyticsCheck = True
        Else
            GAnalyticsCheck = False
        End If


    End Function

    ''' <summary>
    ''' Computes an HMAC-SHA1 of str's ASCII bytes, keyed by keyString read as URL-safe base64, and
    ''' returns base64 in the same URL-safe form. A - or _ in the key is decoded as + or /, and a +
    ''' or / in the hash text comes back as - or _. Characters outside ASCII become ? before
    ''' hashing. On any error it returns a random run of printable characters instead, at least ten
    ''' long.
    ''' </summary>
    Public Function encryptSha1(ByVal keyString As String, ByVal str As String) As String
        On Error GoTo newVersion
        Dim encoding As New System.Text.ASCIIEncoding 'or other encodings
        Dim crypt As New System.Security.Cryptography.HMACSHA1
        Dim strB64 As String
        Dim hmacStr As String
        Dim hmacBase64() As Byte

        'fix for access
        strB64 = Replace(keyString, "-", "+")
        strB64 = Replace(strB64, "_", "/")


        hmacBase64 = decodeBase64(strB64)
        crypt.Key = hmacBase64
        Dim hmachash As Byte() = encoding.GetBytes(str)
        Dim hmacByte As Byte() = crypt.ComputeHash(hmachash)
        strB64 = tob64(hmacByte)

        'more access fixes
        strB64 = Replace(strB64, "+", "-")
        hmacStr = Replace(strB64, "/", "_")

        encoding = Nothing
        crypt = Nothing
        Return hmacStr

        'throw random strings
newVersion:
        Dim i As Long
        Dim j As Long
        Dim bytesTemp As String
        Randomize()
        i = (Len(keyString) * Rnd) + 10
        bytesTemp = ""

        For j = 1 To i
            bytesTemp = bytesTemp & Chr(Rnd * 85 + 38)
        Next
        Return bytesTemp

    End Function
    ''' <summary>
    ''' Encodes bytes as base64 by giving a bin.base64-typed MSXML element the bytes as its typed
    ''' value and reading back its text.
    ''' </summary>
    Public Function tob64(ByRef arrData() As Byte) As String
        Dim elem
        Dim xmlDoc As MSXML2.DOMDocument60
        xmlDoc = Activator.CreateInstance(System.Type.GetTypeFromCLSID(New Guid("88D96A05-F192-11D4-A65F-0040963251E5")))
        elem = xmlDoc.createElement("b64")
        elem.DataType = "bin.base64"
        elem.nodeTypedValue = arrData
        tob64 = elem.Text
        elem = Nothing
        xmlDoc = Nothing

    End Function

    ''' <summary>
    ''' Reverse of tob64: sets the element's text to base64 and reads the typed value back as bytes.
    ''' </summary>
    Public Function decodeBase64(ByVal strData As String) As Byte()
        Dim elem
        Dim xmlDoc As MSXML2.DOMDocument60
        xmlDoc = Activator.CreateInstance(System.Type.GetTypeFromCLSID(New Guid("88D96A05-F192-11D4-A65F-0040963251E5")))
        elem = xmlDoc.createElement("b64")
        elem.DataType = "bin.base64"
        elem.Text = strData
        decodeBase64 = elem.nodeTypedValue
        elem = Nothing
        xmlDoc = Nothing
    End Function


End Module
End Namespace
