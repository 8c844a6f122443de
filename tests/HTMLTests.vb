''' <summary>
''' Checks the HTML builders of HTMLCode, EstructuraHTML and DatosWeb, and the DNI letter, by
''' comparing each built string in full. That pins tag case, attribute order, spaces and line
''' breaks. The table tests build their data sheets with Hoja. One of them writes a sheet to a
''' temporary file through MFS and feeds what it reads back to DatosWeb.CrearTabla.
''' </summary>
Public Class HTMLTests

    <Fact>
    Public Sub HTMLCodeConstruyeLaPagina()
        ' vbNewLine is a carriage return and line feed, so the expected strings fix the exact
        ' separators the builders put between tags.
        Dim N As String = vbNewLine
        ' The title sits between <HTML> and <head>, outside the head, with the tag case mixed as
        ' the builder writes it.
        Assert.Equal("<HTML>" & N & "<title>Juego</title>" & N & "<head>" & N & "x" & N & "</head>" & N & "<body>" & N & "y" & N & "</body>" & N & "</HTML>",
                     HTMLCode.HTMLPage(HTMLCode.HTMLHeadCode("x"), HTMLCode.HTMLBodyCode("y"), "Juego"))
        ' A background image with no repeat argument gives no-repeat; RepeatHorizontal,
        ' RepeatVertical and Repeat give repeat-x, repeat-y and repeat.
        Assert.Equal("<body background=""f.png"" style=""background-repeat:no-repeat"">" & N & "y" & N & "</body>", HTMLCode.HTMLBodyCode("y", "f.png"))
        Assert.Equal("<body background=""f.png"" style=""background-repeat:repeat-x"">" & N & "y" & N & "</body>", HTMLCode.HTMLBodyCode("y", "f.png", HTMLCode.HTMLBodyRepeatBackground.RepeatHorizontal))
        Assert.Equal("<body background=""f.png"" style=""background-repeat:repeat-y"">" & N & "y" & N & "</body>", HTMLCode.HTMLBodyCode("y", "f.png", HTMLCode.HTMLBodyRepeatBackground.RepeatVertical))
        Assert.Equal("<body background=""f.png"" style=""background-repeat:repeat"">" & N & "y" & N & "</body>", HTMLCode.HTMLBodyCode("y", "f.png", HTMLCode.HTMLBodyRepeatBackground.Repeat))
        ' The space before > stays even with no style or target, and with both, two spaces
        ' separate the style from the target.
        Assert.Equal("<a href=""a.html"" >Ir</a>", HTMLCode.HTMLLinkCode("a.html", "Ir"))
        Assert.Equal("<a href=""a.html"" target=""_blank"">Ir</a>", HTMLCode.HTMLLinkCode("a.html", "Ir", LinkInNewPage:=True))
        Assert.Equal("<a href=""a.html"" style=""color:red"" >Ir</a>", HTMLCode.HTMLLinkCode("a.html", "Ir", "color:red"))
        Assert.Equal("<a href=""a.html"" style=""color:red""  target=""_blank"">Ir</a>", HTMLCode.HTMLLinkCode("a.html", "Ir", "color:red", True))
        Assert.Equal("<img src=""a.png"" >", HTMLCode.HTMLImageCode("a.png"))
        ' A size of 0 leaves its attribute out: 120 alone gives only width, and 0, 80 only height,
        ' each written with px.
        Assert.Equal("<img src=""a.png"" width=""120px"" >", HTMLCode.HTMLImageCode("a.png", 120))
        Assert.Equal("<img src=""a.png"" height=""80px"" >", HTMLCode.HTMLImageCode("a.png", 0, 80))
        Assert.Equal("<img src=""a.png"" width=""120px"" height=""80px"" >", HTMLCode.HTMLImageCode("a.png", 120, 80))
        ' The opening H tag is upper case and the closing one lower case; H3 of HTMLLabelsHTypes
        ' picks the level.
        Assert.Equal("<H1>Hola</h1>", HTMLCode.HTMLLabelH("Hola"))
        Assert.Equal("<H3 style=""color:red"" >Hola</h3>", HTMLCode.HTMLLabelH("Hola", "color:red", HTMLCode.HTMLLabelsHTypes.H3))
        Assert.Equal("<P>Hola</P>", HTMLCode.HTMLLabelP("Hola"))
        Assert.Equal("<P style=""color:red"" >Hola</P>", HTMLCode.HTMLLabelP("Hola", "color:red"))
        Assert.Equal("<br>", HTMLCode.HTMLSaltodeLinea())
        Assert.Equal("<CENTER>", HTMLCode.HTMLCenterCodeStart())
        Assert.Equal("</CENTER>", HTMLCode.HTMLCenterCodeEnd())
    End Sub

    <Fact>
    Public Sub HTMLTableCodeEscribeCabeceraTituloYMedidas()
        ' The first sheet fills the body and the second the header, while the Nothing columns and
        ' the empty third sheet add nothing. Header cells take the given left/top alignment, while
        ' body cells keep center/middle.
        Dim Tabla As String = HTMLCode.HTMLTableCode(Hoja({"1", "2"}, Nothing), Hoja({"N", "P"}, Nothing), Hoja(New String() {}),
                                                     AlineacionHeadH:=HTMLCode.HTMLTableAlignPositionHorizontal.ToLeft,
                                                     AlineacionHeadV:=HTMLCode.HTMLTableAlignPositionVertical.ToTop,
                                                     TituloTabla:="Puntos", WidthTabla:=300)
        Dim N As String = vbNewLine
        ' A sheet column becomes a table row. The caption follows the table tag with align top,
        ' and width 300 is written as 300px, with a space left after the opening tag's >.
        Assert.Equal("<table border=""1"" width=""300px"" > " & N & "<caption align=""top"">Puntos</caption>" & N &
                     N & "<THEAD>" & N & N & "<tr>" & N & "<th align=""left"" valign=""top"" >N</th>" & N & "<th align=""left"" valign=""top"" >P</th>" & N & "</tr>" & N & "</THEAD>" &
                     N & "<TBODY>" & N & N & "<tr>" & N & "<td align=""center"" valign=""middle"" >1</td>" & N & "<td align=""center"" valign=""middle"" >2</td>" & N & "</tr>" & N & "</TBODY>" &
                     N & "</table>" & N, Tabla)
    End Sub

    <Fact>
    Public Sub EstructuraHTMLConstruyeCadaEtiqueta()
        Dim N As String = vbNewLine
        ' Each EstructuraHTML builder pastes the attribute text as given, followed by a space,
        ' between the tag name and >, and drops both when no attributes are given.
        Assert.Equal("<hr>", EstructuraHTML.LiniaHorizontal())
        Assert.Equal("<hr size=2 >", EstructuraHTML.LiniaHorizontal("size=2"))
        Assert.Equal("<br>", EstructuraHTML.SaltoLinia())
        Assert.Equal("<head>" & N & "x" & N & "</head>", EstructuraHTML.Encabezado("x"))
        Assert.Equal("<body>" & N & "x" & N & "</body>", EstructuraHTML.Cuerpo("x"))
        Assert.Equal("<body bgcolor=red >" & N & "x" & N & "</body>", EstructuraHTML.Cuerpo("x", "bgcolor=red"))
        ' Titulo, Parrafo and Texto all give a div; only the attribute text makes them differ.
        Assert.Equal("<div>x</div>", EstructuraHTML.Titulo("x"))
        Assert.Equal("<div id=t >x</div>", EstructuraHTML.Titulo("x", "id=t"))
        Assert.Equal("<div>x</div>", EstructuraHTML.Parrafo("x"))
        Assert.Equal("<div id=p >x</div>", EstructuraHTML.Parrafo("x", "id=p"))
        Assert.Equal("<div>x</div>", EstructuraHTML.Texto("x"))
        Assert.Equal("<div id=x >x</div>", EstructuraHTML.Texto("x", "id=x"))
        ' Link takes the text, the target, the div's attributes and the attribute name put before
        ' the target. The quotes must be part of the target itself.
        Assert.Equal("<div class=l ><a href=""a.html"" >Ir</a></div>", EstructuraHTML.Link("Ir", """a.html""", "class=l", "href="))
        Assert.Equal("<audio src=a.mp3 ></audio>", EstructuraHTML.Audio("src=a.mp3"))
        Assert.Equal("<video src=a.mp4 ></video>", EstructuraHTML.Video("src=a.mp4"))
        Assert.Equal("<img src=a.png />", EstructuraHTML.Imagen("src=a.png"))
        Assert.Equal("<iframe src=a.html ></iframe>", EstructuraHTML.IFrame("src=a.html"))
    End Sub

    <Fact>
    Public Sub DatosWebCreaFacturaYTabla()
        ' CrearFactura joins its parts with <BR> and vbCrLf in a fixed order: logo, company and
        ' address, sale number, client, one line per article, amount, and the date last.
        Dim Factura As String = DatosWeb.CrearFactura("Factura", "logo.png", "Pelleno", "Calle 1", "7", "Ana", "02/03/2020", "10 €", {"Nave", "Bala"})
        Assert.Equal("<HTML>" & vbCrLf & "<HEAD>" & vbCrLf & "<TITLE>" & vbCrLf & "Factura</TITLE></HEAD>" & vbCrLf & "<BODY>" & vbCrLf &
                     "<IMG SRC=""logo.png""><BR>" & vbCrLf & "Pelleno<BR>Calle 1<BR><BR>Numero de Venta: 7<BR><BR>" & vbCrLf &
                     "Cliente: Ana<BR><BR>" & vbCrLf & "Listado de Articulos:<BR>Nave<BR>Bala<BR><BR><BR>Importe: 10 €<BR><BR>02/03/2020<BR>" & vbCrLf &
                     "</BODY>" & vbCrLf & "</HTML>", Factura)

        Dim N As String = vbNewLine
        ' Builds one expected row as CrearTabla writes it, with default center/middle cells.
        Dim Fila As Func(Of String(), String) = Function(Celdas) N & "<tr>" & N & String.Concat(Celdas.Select(Function(c) "<td align=""center"" valign=""middle"" >" & c & "</td>" & N)) & "</tr>"
        Dim Ruta As String = Path.GetTempFileName()
        Try
            ' Both columns must survive MFS's file format, each coming back as one row of three
            ' cells.
            Assert.True(MFS.FileWriteDataSheets(Ruta, Hoja({"Ana", "Luis", "Eva"}, {"10", "20", "30"})))
            Assert.Equal("<table border=""1"" >" & N & N & "<TBODY>" & N & Fila({"Ana", "Luis", "Eva"}) & Fila({"10", "20", "30"}) & N & "</TBODY>" & N & "</table>" & N,
                         DatosWeb.CrearTabla(MFS.FileReadDataSheets(Ruta)))
        Finally
            ' GetTempFileName creates the file, so it is removed even when an assertion fails.
            File.Delete(Ruta)
        End Try
    End Sub

    <Fact>
    Public Sub CalcularDNIDaLaLetraDe7U8Cifras()
        ' 12345678 mod 23 = 14 and 1234567 mod 23 = 19, which the Spanish DNI letter rule maps to
        ' Z and L, returned after a hyphen. Six digits or Nothing give the error text.
        Assert.Equal("-Z", HTMLCode.CalcularDNI("12345678"))
        Assert.Equal("-L", HTMLCode.CalcularDNI("1234567"))
        Assert.Equal("ERROR : el DNI deve de tener 7 o 8 numeros", HTMLCode.CalcularDNI("123456"))
        Assert.Equal("ERROR : el DNI deve de tener 7 o 8 numeros", HTMLCode.CalcularDNI(Nothing))
    End Sub

End Class
