Imports System.Runtime.InteropServices

Namespace MicroStationDGN
''' <summary>
''' Choices passed to OpenDesignFile for handling older-format design files; the values are fixed by
''' the COM library, and 2 is not defined.
''' </summary>
<TypeIdentifier("cf9f97bf-39f2-4b8e-835c-8be9e99daf5b", "MicroStationDGN.MsdV7Action")> _
<Guid("F44A02AE-8390-4A90-BD19-BF6440996454")> _
Public Enum MsdV7Action As Integer
    msdV7ActionAskUser = 0
    msdV7ActionUpgradeToV8 = 1
    msdV7ActionWorkmode = 3
End Enum
End Namespace
