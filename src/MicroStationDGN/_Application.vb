Imports System.Runtime.InteropServices

Namespace MicroStationDGN
''' <summary>
''' Declares the automation interface of the design application used to open a design file, reach
''' the active one, show or hide the main window and shut the application down. Dispatch ids tie
''' each member to the COM object.
''' </summary>
<ComImport()> _
<Guid("DD0B3F5A-E246-4944-A3F8-EB55FE7C8CAC")> _
<TypeIdentifier()> _
Public Interface _Application
    <DispId(1610743949)> _
    ReadOnly Property ActiveDesignFile() As <MarshalAs(UnmanagedType.Interface)> DesignFile
    <DispId(1610743965)> _
    Function OpenDesignFile(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal DesignFileName As String, <[In](), [Optional]()> ByVal [ReadOnly] As Boolean, <[In]()> Optional ByVal V7Action As MsdV7Action = MsdV7Action.msdV7ActionAskUser) As <MarshalAs(UnmanagedType.Interface)> DesignFile
    <DispId(1610743998)> _
    Property Visible() As Boolean
    <DispId(1610744041)> _
    Sub Quit()
End Interface
End Namespace
