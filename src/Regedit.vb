Imports Microsoft.Win32

''' <summary>
''' Lectura del registro.
''' </summary>
Module Regedit

    ''' <summary>
    ''' Lee un valor del registro
    ''' </summary>
    ''' <param name="KeyPath">Ruta completa: la clave y, tras la última contrabarra, el nombre del valor</param>
    ''' <returns>El valor leído, o Nothing si no existe</returns>
    Public Function ReadKey(ByVal KeyPath As String) As Object
        On Error Resume Next
        Dim Posicion As Integer = InStrRev(KeyPath, "\")
        Return Registry.GetValue(Left(KeyPath, Posicion - 1), Mid(KeyPath, Posicion + 1), Nothing)
    End Function

End Module
