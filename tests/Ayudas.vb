Imports System.Reflection

''' <summary>
''' What the tests share: the private members of the program's classes, read and called, and data
''' sheets made from arrays.
''' </summary>
Module Ayudas

    ''' <summary>
    ''' Every member, static or instance and of any visibility, so the tests reach private fields,
    ''' properties and methods.
    ''' </summary>
    Private Const Todos As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Tries a field first and falls back to a property of that name. A name that is neither makes
    ''' GetProperty return Nothing, and the call then fails with a NullReferenceException.
    ''' </summary>
    Function Campo(ByVal Objeto As Object, ByVal Nombre As String) As Object
        Dim Info As FieldInfo = Objeto.GetType().GetField(Nombre, Todos)
        If Info IsNot Nothing Then Return Info.GetValue(Objeto)
        Return Objeto.GetType().GetProperty(Nombre, Todos).GetValue(Objeto)
    End Function

    Sub PonCampo(ByVal Objeto As Object, ByVal Nombre As String, ByVal Valor As Object)
        Objeto.GetType().GetField(Nombre, Todos).SetValue(Objeto, Valor)
    End Sub

    ''' <summary>
    ''' GetMethod with only a name throws AmbiguousMatchException if the type has overloads of that
    ''' name.
    ''' </summary>
    Function Llama(ByVal Objeto As Object, ByVal Nombre As String, ParamArray Argumentos As Object()) As Object
        Return Objeto.GetType().GetMethod(Nombre, Todos).Invoke(Objeto, Argumentos)
    End Function

    ''' <summary>
    ''' Each array given becomes one column, in order, so Hoja(New String() {}) gives one empty
    ''' column and a Nothing argument gives a column whose Item is Nothing.
    ''' </summary>
    Function Hoja(ParamArray Columnas As String()()) As MFS.MFSFileDataSheetsColumn
        Dim Resultado As MFS.MFSFileDataSheetsColumn
        Resultado.Column = Columnas.Select(Function(c) New MFS.MFSFileDataSheetsItem With {.Item = c}).ToArray()
        Return Resultado
    End Function

End Module
