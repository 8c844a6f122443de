''' <summary>
''' CrearFactura builds the invoice page as one string; CrearTabla gives the HTML table of a data
''' sheet through HTMLCode.HTMLTableCode, with neither head nor foot.
''' </summary>
Module DatosWeb
    ''' <summary>
    ''' Appends a slot to the sheet's Column array and passes the enlarged column to
    ''' HTMLCode.HTMLTableCode. Any error moves execution on to the next statement.
    ''' </summary>
    Public Function CrearTabla(ByRef Tabla As MFS.MFSFileDataSheetsColumn) As String
        On Error Resume Next
        ' A column holding one default item, used as both the second and third arguments.
        Dim SinFilas As New MFS.MFSFileDataSheetsColumn With {.Column = New MFS.MFSFileDataSheetsItem(0) {}}
        Dim Filas As MFS.MFSFileDataSheetsColumn = Tabla
        ' Keeps the existing items and adds one default entry at the end. For example, three items
        ' (UBound 2) become four.
        ReDim Preserve Filas.Column(UBound(Tabla.Column) + 1)
        Return HTMLCode.HTMLTableCode(Filas, SinFilas, SinFilas)
    End Function
    ''' <summary>
    ''' Values go into the markup exactly as passed, with no escaping.
    ''' </summary>
    Public Function CrearFactura(ByVal Titulo As String, ByVal DireccionLogo As String, ByVal NombreEmpresa As String, ByVal DireccionEmpresa As String, ByVal NumeroVenta As String, ByVal NombreCliente As String, ByVal FechaFactura As String, ByVal PrecioTotal As String, ByRef Articulos As String()) As String
        Dim Retorno As String = Nothing
        Retorno = "<HTML>" & vbCrLf & "<HEAD>" & vbCrLf & "<TITLE>" & vbCrLf & Titulo & "</TITLE></HEAD>" & vbCrLf & "<BODY>" & vbCrLf & "<IMG SRC=""" & DireccionLogo & """><BR>" & vbCrLf & NombreEmpresa & "<BR>" & DireccionEmpresa & "<BR><BR>Numero de Venta: " & NumeroVenta & "<BR><BR>" & vbCrLf & "Cliente: " & NombreCliente & "<BR><BR>" & vbCrLf & "Listado de Articulos:<BR>"
        ' Each article gets its own line. An empty array leaves only the heading.
        For Each CadaArticulo As String In Articulos
            Retorno = Retorno & CadaArticulo & "<BR>"
        Next
        Retorno += "<BR><BR>"
        ' The total comes before the date, which closes the body.
        Retorno = Retorno & "Importe: " & PrecioTotal & "<BR><BR>" & FechaFactura & "<BR>" & vbCrLf & "</BODY>" & vbCrLf & "</HTML>"
        Return Retorno
    End Function
End Module
