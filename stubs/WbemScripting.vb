' Type-only stand-ins for the WMI scripting types (WbemScripting). WMI is a host service that this
' machine can't have, and the code reaches it only through GetObject("winmgmts:..."), so nothing
' implements these interfaces.
Namespace WbemScripting

    Public Interface ISWbemServices
        Function ExecQuery(ByVal strQuery As String, Optional ByVal strQueryLanguage As String = "WQL", Optional ByVal iFlags As Integer = 16, Optional ByVal objWbemNamedValueSet As Object = Nothing) As SWbemObjectSet
    End Interface

    Public Interface ISWbemObjectSet
        Inherits IEnumerable
        Function Count() As Integer
    End Interface

    Public Interface SWbemObjectSet
        Inherits ISWbemObjectSet
    End Interface

    Public Interface SWbemObject
        ReadOnly Property ProcessId As Integer
        ReadOnly Property Name As String
        ReadOnly Property ExecutablePath As String
        ReadOnly Property CreationDate As String
        ReadOnly Property CommandLine As String
        ReadOnly Property VirtualSize As Long
        Function GetOwner(ByRef User As String, ByRef Domain As String) As Integer
    End Interface

End Namespace
