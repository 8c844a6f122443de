''' <summary>
''' Builds HTML markup as plain strings, each function returning one fragment such as a heading,
''' paragraph, link, image, line break, centered block, body, head, page or table. No state is
''' shared between calls. Every text or attribute argument is concatenated into the tag verbatim
''' with no escaping, so one function's result can be passed as another's text argument, and quotes
''' or angle brackets in the input pass straight into the markup. Optional style, size, caption and
''' background arguments switch between tag variants, and Nothing or an empty string selects the
''' variant that omits the attribute. The enums pick attribute values, HTMLTableCode turns three
''' column collections into footer, header and body row groups, and CalcularDNI derives a check
''' letter from a 7- or 8-digit number.
''' </summary>
Module HTMLCode
    ''' <summary>
    ''' Returns a hyphen plus one letter chosen by the number's remainder modulo 23. When the input
    ''' length is outside 7..8 characters it returns a Spanish error message string rather than
    ''' throwing, so callers must inspect the text to tell the two results apart. Length is counted
    ''' in characters, so Nothing (length 0) or "123456789" both give the message.
    ''' </summary>
    Public Function CalcularDNI(ByVal Num As String) As String
        If Len(Num) < 7 Or Len(Num) > 8 Then
            CalcularDNI = "ERROR : el DNI deve de tener 7 o 8 numeros"
        Else
            ' Num is implicitly converted from string to a number for Mod, so non-numeric text
            ' raises a conversion exception here, and this function does not catch it. Example:
            ' "12345678" Mod 23 = 14, because 23 × 536768 = 12345664.
            Dim Calculo As Integer = Num Mod 23
            ' The 23-entry table is indexed directly by the remainder 0..22, one entry per
            ' possible value, so its order defines the mapping. With remainder 14 from the example
            ' above the result is "-Z". Reordering or removing entries changes every result.
            CalcularDNI = (New String() {"-T", "-R", "-W", "-A", "-G", "-M", "-Y", "-F", "-P", "-D", "-X", "-B", "-N", "-J", "-Z", "-S", "-Q", "-V", "-H", "-L", "-C", "-K", "-E"})(Calculo)
        End If
    End Function
    ''' <summary>
    ''' Chooses the CSS background-repeat value that HTMLBodyCode writes: NoneRepeat gives
    ''' no-repeat, RepeatVertical gives repeat-y, RepeatHorizontal gives repeat-x and Repeat gives
    ''' repeat. It has an effect only when a background image path is supplied.
    ''' </summary>
    Public Enum HTMLBodyRepeatBackground
        NoneRepeat
        RepeatVertical
        RepeatHorizontal
        Repeat
    End Enum
    ''' <summary>
    ''' Heading level for HTMLLabelH, which defaults to H1. Each member maps to the tag of the same
    ''' name.
    ''' </summary>
    Public Enum HTMLLabelsHTypes
        H1
        H2
        H3
        H4
        H5
        H6
    End Enum
    ''' <summary>
    ''' Written by HTMLTableCode as the cell align attribute: ToLeft gives left, ToRight gives right
    ''' and ToCenter gives center. Footer, header and body each take their own value, and all three
    ''' default to ToCenter.
    ''' </summary>
    Public Enum HTMLTableAlignPositionHorizontal
        ToLeft
        ToRight
        ToCenter
    End Enum
    ''' <summary>
    ''' In header, footer and body cells, ToCenter is written as valign "middle", and ToTop and
    ''' ToBottom as "top" and "bottom".
    ''' </summary>
    Public Enum HTMLTableAlignPositionVertical
        ToTop
        ToBottom
        ToCenter
    End Enum
    ''' <summary>
    ''' Written in lower case as the align attribute of the table caption (top, left, bottom,
    ''' right). ToTop is the default, and the value is ignored when no caption text is given.
    ''' </summary>
    Public Enum HTMLTableCaptionPosition
        ToLeft
        ToRight
        ToTop
        ToBottom
    End Enum
    ''' <summary>
    ''' Emits only the opening tag. It must be paired with HTMLCenterCodeEnd after the centered
    ''' content, because neither function tracks whether the other was called.
    ''' </summary>
    Public Function HTMLCenterCodeStart() As String
        HTMLCenterCodeStart = "<CENTER>"
    End Function
    Public Function HTMLCenterCodeEnd() As String
        HTMLCenterCodeEnd = "</CENTER>"
    End Function
    ''' <summary>
    ''' Joins the parts with line breaks in a fixed order: opening HTML tag, title, HeadCode,
    ''' BodyCode, closing tag. The title is written directly after the HTML tag, so it lands before
    ''' and outside any head element contained in HeadCode. HeadCode and BodyCode, such as the
    ''' results of HTMLHeadCode and HTMLBodyCode, are inserted verbatim. When no title is given, an
    ''' empty title element is still emitted.
    ''' </summary>
    Public Function HTMLPage(ByVal HeadCode As String, ByVal BodyCode As String, Optional ByVal TituloDocumento As String = Nothing) As String
        HTMLPage =
            "<HTML>" & vbNewLine &
            HTMLTitleCode(TituloDocumento) & vbNewLine &
            HeadCode & vbNewLine &
            BodyCode & vbNewLine &
            "</HTML>"
    End Function
    ''' <summary>
    ''' Wraps the given markup in a head element, with each tag on its own line. The content is
    ''' neither checked nor escaped.
    ''' </summary>
    Public Function HTMLHeadCode(ByVal HeadCode As String) As String
        HTMLHeadCode =
            "<head>" & vbNewLine &
            HeadCode & vbNewLine &
            "</head>"
    End Function
    ''' <summary>
    ''' Wraps BodyCode in a body element and adds a background attribute plus an inline
    ''' background-repeat style only when an image path is given. Example: image "bg.png" with
    ''' RepeatHorizontal yields the opening tag body background="bg.png"
    ''' style="background-repeat:repeat-x", followed on separate lines by BodyCode and the closing
    ''' body tag.
    ''' </summary>
    Public Function HTMLBodyCode(ByVal BodyCode As String, Optional ByVal BackGroundImage As String = Nothing, Optional ByVal RepeatMode As HTMLBodyRepeatBackground = HTMLBodyRepeatBackground.NoneRepeat) As String
        ' Any runtime error in this function is skipped, and execution resumes at the next
        ' statement instead of propagating to the caller.
        On Error Resume Next
        ' In Visual Basic string comparison Nothing equals the empty string, so both an omitted
        ' and an empty image path take the plain body branch.
        If BackGroundImage = Nothing Then
            HTMLBodyCode =
            "<body>" & vbNewLine &
            BodyCode & vbNewLine &
            "</body>"
        Else
            ' A RepeatMode value that is none of the four members matches no Case, so the function
            ' returns Nothing.
            Select Case RepeatMode
                Case HTMLBodyRepeatBackground.NoneRepeat
                    HTMLBodyCode =
                    "<body background=" & Chr(34) & BackGroundImage & Chr(34) & " style=" & Chr(34) & "background-repeat:no-repeat" & Chr(34) & ">" & vbNewLine &
                    BodyCode & vbNewLine &
                    "</body>"
                Case HTMLBodyRepeatBackground.RepeatHorizontal
                    HTMLBodyCode =
                    "<body background=" & Chr(34) & BackGroundImage & Chr(34) & " style=" & Chr(34) & "background-repeat:repeat-x" & Chr(34) & ">" & vbNewLine &
                    BodyCode & vbNewLine &
                    "</body>"
                Case HTMLBodyRepeatBackground.RepeatVertical
                    HTMLBodyCode =
                    "<body background=" & Chr(34) & BackGroundImage & Chr(34) & " style=" & Chr(34) & "background-repeat:repeat-y" & Chr(34) & ">" & vbNewLine &
                    BodyCode & vbNewLine &
                    "</body>"
                Case HTMLBodyRepeatBackground.Repeat
                    HTMLBodyCode =
                    "<body background=" & Chr(34) & BackGroundImage & Chr(34) & " style=" & Chr(34) & "background-repeat:repeat" & Chr(34) & ">" & vbNewLine &
                    BodyCode & vbNewLine &
                    "</body>"
            End Select
        End If

    End Function
    ''' <summary>
    ''' Builds an anchor whose href is DireccionLink and whose content is TextCodeLink. It chooses
    ''' among four variants depending on whether a style is given and whether the link opens in a
    ''' new page with target _blank. Example: ("page.htm", "Next", , True) gives an anchor with href
    ''' "page.htm" and target "_blank" around the text Next.
    ''' </summary>
    Public Function HTMLLinkCode(ByVal DireccionLink As String, ByVal TextCodeLink As String, Optional ByVal StyleTextCode As String = "", Optional ByVal LinkInNewPage As Boolean = False) As String
        ' StyleTextCode defaults to an empty string, which compares equal to Nothing here, so the
        ' default takes the unstyled branch.
        If StyleTextCode = Nothing Then
            ' LinkInNewPage only adds or omits the target attribute; the href and link text are
            ' written the same way in both cases.
            If LinkInNewPage = True Then
                HTMLLinkCode = "<a href=" & Chr(34) & DireccionLink & Chr(34) & " target=" & Chr(34) & "_blank" & Chr(34) & ">" & TextCodeLink & "</a>"
            Else
                HTMLLinkCode = "<a href=" & Chr(34) & DireccionLink & Chr(34) & Space(1) & ">" & TextCodeLink & "</a>"
            End If

        Else
            If LinkInNewPage = True Then
                HTMLLinkCode = "<a href=" & Chr(34) & DireccionLink & Chr(34) & Space(1) & "style=" & Chr(34) & StyleTextCode & Chr(34) & Space(1) & " target=" & Chr(34) & "_blank" & Chr(34) & ">" & TextCodeLink & "</a>"
            Else
                HTMLLinkCode = "<a href=" & Chr(34) & DireccionLink & Chr(34) & Space(1) & "style=" & Chr(34) & StyleTextCode & Chr(34) & Space(1) & ">" & TextCodeLink & "</a>"
            End If
        End If

    End Function
    ''' <summary>
    ''' Emits an img tag whose width and height attributes appear only when the corresponding
    ''' argument is positive, each value followed by "px". Example: width 120 and height 0 give src
    ''' plus width="120px"; width 0 and height 0 give the bare tag with only src.
    ''' </summary>
    Public Function HTMLImageCode(ByVal DireccionImagen As String, Optional ByVal WidthImagenInPixels As Integer = 0, Optional ByVal HeightImagenInPixels As Integer = 0) As String
        Dim RetornaHTMLImage As String

        ' Both sizes equal to zero is the default, no-size case. A negative value is neither zero
        ' nor positive, so width -5 with height 0 matches no branch; RetornaHTMLImage then stays
        ' Nothing and is returned as Nothing.
        If WidthImagenInPixels = 0 And HeightImagenInPixels = 0 Then
            RetornaHTMLImage = "<img src=" & Chr(34) & DireccionImagen & Chr(34) & " >"
        ElseIf WidthImagenInPixels > 0 Then
            If HeightImagenInPixels > 0 Then
                RetornaHTMLImage = "<img src=" & Chr(34) & DireccionImagen & Chr(34) & " width=" & Chr(34) & WidthImagenInPixels & "px" & Chr(34) & " height=" & Chr(34) & HeightImagenInPixels & "px" & Chr(34) & " >"
            Else
                RetornaHTMLImage = "<img src=" & Chr(34) & DireccionImagen & Chr(34) & " width=" & Chr(34) & WidthImagenInPixels & "px" & Chr(34) & " >"
            End If
        ElseIf HeightImagenInPixels > 0 Then
            ' Reached only when width is not positive and height is, so only the height attribute
            ' is written.
            RetornaHTMLImage = "<img src=" & Chr(34) & DireccionImagen & Chr(34) & " height=" & Chr(34) & HeightImagenInPixels & "px" & Chr(34) & " >"
        End If
        HTMLImageCode = RetornaHTMLImage
    End Function
    ''' <summary>
    ''' Inserts TituloDocumento verbatim, so Nothing or an empty string produces an empty title
    ''' element. HTMLPage calls this for every page it builds.
    ''' </summary>
    Public Function HTMLTitleCode(ByVal TituloDocumento As String) As String
        HTMLTitleCode =
            "<title>" & TituloDocumento & "</title>"
    End Function
    ''' <summary>
    ''' Selects the heading tag from TipoEtiquetaH and adds a style attribute only when
    ''' TextoStyleCode is neither Nothing nor empty. The opening tag is upper case and the closing
    ''' tag lower case, which HTML treats as the same element. Example: ("Intro", "color:red", H2)
    ''' gives an H2 with style "color:red" around Intro.
    ''' </summary>
    Public Function HTMLLabelH(ByVal TextoEtiquetaH As String, Optional ByVal TextoStyleCode As String = Nothing, Optional ByVal TipoEtiquetaH As HTMLLabelsHTypes = HTMLLabelsHTypes.H1) As String
        ' A value outside H1..H6, such as an integer cast to the enum, matches no Case, and the
        ' function returns Nothing.
        Select Case TipoEtiquetaH
            Case HTMLLabelsHTypes.H1
                If TextoStyleCode = Nothing Then
                    HTMLLabelH = "<H1>" & TextoEtiquetaH & "</h1>"
                Else
                    HTMLLabelH = "<H1 style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</h1>"
                End If

            Case HTMLLabelsHTypes.H2
                If TextoStyleCode = Nothing Then
                    HTMLLabelH = "<H2>" & TextoEtiquetaH & "</h2>"
                Else
                    HTMLLabelH = "<H2 style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</h2>"
                End If

            Case HTMLLabelsHTypes.H3
                If TextoStyleCode = Nothing Then
                    HTMLLabelH = "<H3>" & TextoEtiquetaH & "</h3>"
                Else
                    HTMLLabelH = "<H3 style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</h3>"
                End If

            Case HTMLLabelsHTypes.H4
                If TextoStyleCode = Nothing Then
                    HTMLLabelH = "<H4>" & TextoEtiquetaH & "</h4>"
                Else
                    HTMLLabelH = "<H4 style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</h4>"
                End If

            Case HTMLLabelsHTypes.H5
                If TextoStyleCode = Nothing Then
                    HTMLLabelH = "<H5>" & TextoEtiquetaH & "</h5>"
                Else
                    HTMLLabelH = "<H5 style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</h5>"
                End If

            Case HTMLLabelsHTypes.H6
                If TextoStyleCode = Nothing Then
                    HTMLLabelH = "<H6>" & TextoEtiquetaH & "</h6>"
                Else
                    HTMLLabelH = "<H6 style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</h6>"
                End If

        End Select
    End Function
    ''' <summary>
    ''' Paragraph counterpart of HTMLLabelH. TextoEtiquetaH holds the paragraph text, and the style
    ''' attribute follows the same Nothing-or-empty rule.
    ''' </summary>
    Public Function HTMLLabelP(ByVal TextoEtiquetaH As String, Optional ByVal TextoStyleCode As String = Nothing) As String
        If TextoStyleCode = Nothing Then
            HTMLLabelP = "<P>" & TextoEtiquetaH & "</P>"
        Else
            HTMLLabelP = "<P style=" & Chr(34) & TextoStyleCode & Chr(34) & " >" & TextoEtiquetaH & "</P>"
        End If
    End Function
    ''' <summary>
    ''' Returns a single line-break tag with no trailing newline, so it can be concatenated inline
    ''' with other fragments.
    ''' </summary>
    Public Function HTMLSaltodeLinea() As String
        HTMLSaltodeLinea =
            "<br>"
    End Function
    ''' <summary>
    ''' Builds a complete table element, writing its sections in the order caption, TFOOT, THEAD,
    ''' TBODY. In each column object, every element of the Column array becomes one row, and every
    ''' string in that element's Item collection becomes one cell of that row. Footer and header
    ''' cells are written as th and body cells as td. Each section takes its own horizontal and
    ''' vertical alignment, which is applied to every cell in it. The three objects are passed ByRef
    ''' but are only read here.
    ''' </summary>
    Public Function HTMLTableCode(ByRef ObjetosBodyTabla As MFS.MFSFileDataSheetsColumn, _
                                   ByRef ObjetosHeadTabla As MFS.MFSFileDataSheetsColumn, _
                                   ByRef ObjetosFootTabla As MFS.MFSFileDataSheetsColumn, _
                                   Optional ByVal AlineacionBodyH As HTMLTableAlignPositionHorizontal = HTMLTableAlignPositionHorizontal.ToCenter,
                                   Optional ByVal AlineacionBodyV As HTMLTableAlignPositionVertical = HTMLTableAlignPositionVertical.ToCenter,
                                   Optional ByVal AlineacionHeadH As HTMLTableAlignPositionHorizontal = HTMLTableAlignPositionHorizontal.ToCenter,
                                   Optional ByVal AlineacionHeadV As HTMLTableAlignPositionVertical = HTMLTableAlignPositionVertical.ToCenter,
                                   Optional ByVal AlineacionFootH As HTMLTableAlignPositionHorizontal = HTMLTableAlignPositionHorizontal.ToCenter,
                                   Optional ByVal AlineacionFootV As HTMLTableAlignPositionVertical = HTMLTableAlignPositionVertical.ToCenter,
                                   Optional ByVal TituloTabla As String = "",
                                   Optional ByVal PosicionTituloTabla As HTMLTableCaptionPosition = HTMLTableCaptionPosition.ToTop,
                                   Optional ByVal WidthTabla As Integer = 0,
                                   Optional ByVal HeightTabla As Integer = 0, _
                                  Optional ByVal BorderTabla As Integer = 1) As String
        ' Runtime errors anywhere below are skipped, and execution continues with the next
        ' statement, so a failure does not reach the caller.
        On Error Resume Next
        Dim RetornoTablaHTML As String
        ' Follows the same sizing rule as HTMLImageCode: width and height appear only when
        ' positive, with "px" appended. The border attribute is always written, so 0 still
        ' produces border="0". A negative width with a non-positive height matches no branch and
        ' leaves the string Nothing, which the later & concatenations treat as empty, so no
        ' opening table tag appears.
        If WidthTabla = 0 And HeightTabla = 0 Then
            RetornoTablaHTML = "<table border=" & Chr(34) & BorderTabla & Chr(34) & " >" & vbNewLine
        ElseIf WidthTabla > 0 Then
            If HeightTabla > 0 Then
                RetornoTablaHTML = "<table border=" & Chr(34) & BorderTabla & Chr(34) & " width=" & Chr(34) & WidthTabla & "px" & Chr(34) & " height=" & Chr(34) & HeightTabla & "px" & Chr(34) & " > " & vbNewLine
            Else
                RetornoTablaHTML = "<table border=" & Chr(34) & BorderTabla & Chr(34) & " width=" & Chr(34) & WidthTabla & "px" & Chr(34) & " > " & vbNewLine
            End If
        ElseIf HeightTabla > 0 Then
            RetornoTablaHTML = "<table border=" & Chr(34) & BorderTabla & Chr(34) & " height=" & Chr(34) & HeightTabla & "px" & Chr(34) & " > " & vbNewLine
        End If
        ' CadenaAmostrar receives each cell string and Contador the row index; all three sections
        ' reuse both variables.
        Dim CadenaAmostrar As String, Contador As Integer
        ' The caption is written only when TituloTabla is neither Nothing nor empty. It comes
        ' right after the opening table tag and before any row group.
        If Not TituloTabla = Nothing Then
            Select Case PosicionTituloTabla
                Case HTMLTableCaptionPosition.ToTop
                    RetornoTablaHTML = RetornoTablaHTML & "<caption align=" & Chr(34) & "top" & Chr(34) & ">" & TituloTabla & "</caption>" & vbNewLine
                Case HTMLTableCaptionPosition.ToLeft
                    RetornoTablaHTML = RetornoTablaHTML & "<caption align=" & Chr(34) & "left" & Chr(34) & ">" & TituloTabla & "</caption>" & vbNewLine
                Case HTMLTableCaptionPosition.ToBottom
                    RetornoTablaHTML = RetornoTablaHTML & "<caption align=" & Chr(34) & "bottom" & Chr(34) & ">" & TituloTabla & "</caption>" & vbNewLine
                Case HTMLTableCaptionPosition.ToRight
                    RetornoTablaHTML = RetornoTablaHTML & "<caption align=" & Chr(34) & "right" & Chr(34) & ">" & TituloTabla & "</caption>" & vbNewLine
            End Select
        End If

        ' A section is written only when the UBound of its Column array is greater than 0, meaning
        ' the array has at least two slots. Rows are then taken from index 0 to UBound − 1, so the
        ' element at the upper bound is never output. For example, an array with UBound 3 produces
        ' three rows, from indexes 0, 1 and 2.
        If UBound(ObjetosFootTabla.Column) > 0 Then
            ' The footer group is written first, so in the produced markup TFOOT precedes THEAD
            ' and TBODY.
            RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<TFOOT>" & vbNewLine
            ' Nested Select: the outer case fixes the valign value (middle, top or bottom) and the
            ' inner case fixes the align value. The nine branches are otherwise identical loops,
            ' so any change to row or cell layout must be made in all nine, and likewise in the
            ' header and body sections.
            Select Case AlineacionFootV
                Case HTMLTableAlignPositionVertical.ToCenter
                    Select Case AlineacionFootH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                ' Each string in the row's Item collection becomes one th cell, in
                                ' enumeration order, with its text inserted unescaped.
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                ' A row closes after all its cells, so rows with different Item
                                ' counts produce rows of different lengths; no padding cells are
                                ' added.
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
                ' Top-aligned branch; only the valign text differs from the middle branch above.
                Case HTMLTableAlignPositionVertical.ToTop
                    Select Case AlineacionFootH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
                ' Bottom-aligned branch, again differing only in the valign text.
                Case HTMLTableAlignPositionVertical.ToBottom
                    Select Case AlineacionFootH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosFootTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosFootTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
            End Select
            ' The closing tag is written inside the If, so a skipped section leaves no empty TFOOT
            ' element.
            RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</TFOOT>"
        End If

        ' Header rows follow the same rule as the footer: they are written only when UBound is
        ' greater than 0, the upper-bound element is skipped, and cells are written as th.
        If UBound(ObjetosHeadTabla.Column) > 0 Then
            RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<THEAD>" & vbNewLine
            ' Uses the same nine-branch dispatch as the footer, driven by AlineacionHeadV and then
            ' AlineacionHeadH.
            Select Case AlineacionHeadV
                Case HTMLTableAlignPositionVertical.ToCenter
                    Select Case AlineacionHeadH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
                Case HTMLTableAlignPositionVertical.ToTop
                    Select Case AlineacionHeadH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
                Case HTMLTableAlignPositionVertical.ToBottom
                    Select Case AlineacionHeadH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosHeadTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosHeadTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<th align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</th>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
            End Select
            ' As with the footer, THEAD is closed only when it was opened above.
            RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</THEAD>"
        End If
        ' Body rows use the same UBound test and row range. This is the only section that writes
        ' td cells instead of th.
        If UBound(ObjetosBodyTabla.Column) > 0 Then
            RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<TBODY>" & vbNewLine
            ' Dispatches on AlineacionBodyV and then AlineacionBodyH. With the defaults (both
            ' ToCenter), the cells get align center and valign middle.
            Select Case AlineacionBodyV
                Case HTMLTableAlignPositionVertical.ToCenter
                    Select Case AlineacionBodyH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                ' Example: a row whose Item holds "A" and "B" yields two td lines,
                                ' each with align="center" and valign="middle", between the
                                ' opening and closing tr tags.
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "middle" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
                Case HTMLTableAlignPositionVertical.ToTop
                    Select Case AlineacionBodyH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "top" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
                Case HTMLTableAlignPositionVertical.ToBottom
                    Select Case AlineacionBodyH
                        Case HTMLTableAlignPositionHorizontal.ToCenter
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "center" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToLeft
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "left" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                        Case HTMLTableAlignPositionHorizontal.ToRight
                            For Contador = 0 To UBound(ObjetosBodyTabla.Column) - 1
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<tr>"
                                For Each CadenaAmostrar In ObjetosBodyTabla.Column(Contador).Item
                                    RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "<td align=" & Chr(34) & "right" & Chr(34) & " valign=" & Chr(34) & "bottom" & Chr(34) & " >" & CadenaAmostrar & "</td>"
                                Next
                                RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</tr>"
                            Next
                    End Select
            End Select
            ' TBODY is closed only inside this If, matching the opening tag written above.
            RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</TBODY>"
        End If
        ' The closing table tag is always appended, even when all three sections were skipped. The
        ' minimum output is therefore the opening tag, an optional caption and this closing tag.
        RetornoTablaHTML = RetornoTablaHTML & vbNewLine & "</table>" & vbNewLine
        HTMLTableCode = RetornoTablaHTML
    End Function
End Module
