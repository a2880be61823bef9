Imports System.Runtime.InteropServices

Namespace SHDocVw
''' <summary>
''' Load states reported by the browser's ReadyState property, running from 0 for uninitialized to 4
''' once the document is complete.
''' </summary>
<TypeIdentifier("eab22ac0-30c1-11cf-a7eb-0000c05bae0b", "SHDocVw.tagREADYSTATE")> _
Public Enum tagREADYSTATE As Integer
    READYSTATE_UNINITIALIZED = 0
    READYSTATE_LOADING = 1
    READYSTATE_LOADED = 2
    READYSTATE_INTERACTIVE = 3
    READYSTATE_COMPLETE = 4
End Enum
End Namespace
