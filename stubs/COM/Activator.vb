' Stand-in for COM activation (there is no COM on these machines, and creating a COM class there
' ends Mono at once). The program's Activator calls bind to this class before System.Activator: a
' COM class raises "Cannot create ActiveX component.", as Windows does for a class it does not
' have, and every other type goes on to System.Activator.
Namespace WindowsApplication1
Public NotInheritable Class Activator
    Public Shared Function CreateInstance(ByVal type As Type) As Object
        If type.IsCOMObject Then Err.Raise(429)
        Return System.Activator.CreateInstance(type)
    End Function
End Class
End Namespace
