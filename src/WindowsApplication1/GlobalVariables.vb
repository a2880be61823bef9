Namespace WindowsApplication1
''' <summary>
''' Shared by all forms with no locking; values live only while the process runs.
''' </summary>
Module GlobalVariables
    Public strPCF As String 'Project Configuration File
    Public strMsLocalCFG As String 'Microstation Local Settings CFG File
    Public strMicroStationSS3 As String  'Path added to the MDLAPPS=
    Public strPowerGEOPAKSS3 As String  'Path added to the _USTN_WORKSPACEROOT=
    Public strPowerGEOPAKSS4 As String 'Path added to the _USTN_WORKSPACEROOT=

    Public binMicroStationSS3 As Boolean 'True or False
    Public binMicroStationSS4 As Boolean 'True or False
    Public binGEOPAKSS2 As Boolean 'True or False
    Public binGEOPAKSS3 As Boolean 'True or False
    Public binGEOPAKSS4 As Boolean 'True or False
    Public binPowerGEOPAKSS2 As Boolean 'True or False
    Public binPowerGEOPAKSS3 As Boolean 'True or False
    Public binPowerGEOPAKSS4 As Boolean 'True or False

    ''' <summary>
    ''' Path fields start as Nothing until assigned, so calling string methods on an unset path
    ''' throws, while concatenation treats it as empty.
    ''' </summary>
    Public strPathMS2 As String
    Public strPathMS3 As String
    Public strPathMS4 As String

    Public strWSPathMS2 As String
    Public strWSPathMS3 As String
    Public strWSPathMS4 As String

    Public strProgramPathMS2 As String
    Public strProgramPathMS3 As String
    Public strProgramPathMS4 As String

    Public strPathPG2 As String
    Public strPathPG3 As String
    Public strPathPG4 As String

    Public strWSPathPG2 As String
    Public strWSPathPG3 As String
    Public strWSPathPG4 As String

    Public strProgramPathPG2 As String
    Public strProgramPathPG3 As String
    Public strProgramPathPG4 As String

    Public strProgramPathGK2 As String
    Public strProgramPathGK3 As String
    Public strProgramPathGK4 As String

    ''' <summary>
    ''' Explicit False matches the default every Boolean field already gets.
    ''' </summary>
    Public binNORVERIO_PROJECTDATA As Boolean = False

End Module
End Namespace
