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

End Namespace
