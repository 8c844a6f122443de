''' <summary>
''' Builds HTML markup as strings by wrapping caller text and raw attribute text in tags, with no
''' escaping. The functions share no state, so a caller builds a page by nesting results, such as
''' Encabezado and Cuerpo output. Where attributes are optional, Nothing or an empty string both
''' yield a bare tag, because VB string comparison treats Nothing as equal to "".
''' </summary>
Module EstructuraHTML

    Public Enum Alineacion
        ToLeft
        ToRight
        ToCenter
    End Enum



    Public Function LiniaHorizontal(Optional ByVal Opciones As String = Nothing) As String
        Dim Retornar As String

        ' Attributes are inserted verbatim with a trailing space, so Opciones "size=2" gives "<hr
        ' size=2 >".
        If Opciones = "" Then
            Retornar = "<hr>"
        Else
            Retornar = "<hr " & Opciones & " >"
        End If

        Return Retornar
    End Function


    Public Function SaltoLinia() As String
        Dim Retornar As String = "<br>"
        Return Retornar
    End Function

    Public Function Encabezado(ByVal Texto As String) As String
        ' Texto sits on its own line between the tags.
        Dim Retornar As String = "<head>" & vbNewLine & Texto & vbNewLine & "</head>"

        Return Retornar
    End Function

    Public Function Cuerpo(ByVal Texto As String, Optional ByVal Opciones As String = Nothing) As String
        Dim Retornar As String

        If Opciones = "" Then
            Retornar = "<body>" & vbNewLine & Texto & vbNewLine & "</body>"
        Else
            Retornar = "<body " & Opciones & " >" & vbNewLine & Texto & vbNewLine & "</body>"
        End If

        Return Retornar

    End Function

    ''' <summary>
    ''' Titulo, Parrafo and Texto produce the same div markup.
    ''' </summary>
    Public Function Titulo(ByVal Texto As String, Optional ByVal Opciones As String = Nothing) As String
        Dim Retornar As String

        If Opciones = "" Then
            Retornar = "<div>" & Texto & "</div>"
        Else
            Retornar = "<div " & Opciones & " >" & Texto & "</div>"
        End If

        Return Retornar
    End Function

    Public Function Parrafo(ByVal Texto As String, Optional ByVal Opciones As String = Nothing) As String
        Dim Retornar As String

        If Opciones = "" Then
            Retornar = "<div>" & Texto & "</div>"
        Else
            Retornar = "<div " & Opciones & " >" & Texto & "</div>"
        End If

        Return Retornar
    End Function

    Public Function Texto(ByVal TextoContenido As String, Optional ByVal Opciones As String = Nothing) As String
        Dim Retornar As String

        If Opciones = "" Then
            Retornar = "<div>" & TextoContenido & "</div>"
        Else
            Retornar = "<div " & Opciones & " >" & TextoContenido & "</div>"
        End If

        Return Retornar
    End Function

    Public Function Link(ByVal Texto As String, ByVal Direccion As String, ByVal Opciones1 As String, ByVal Opciones2 As String) As String
        Dim Retornar As String

        ' Opciones2 and Direccion are joined with no separator, so Opciones2 must end the
        ' attribute's opening. For example, "href=" plus "page.html" gives "<a href=page.html >".
        ' An empty Opciones1 still yields "<div  >".
        Retornar = "<div " & Opciones1 & " ><a " & Opciones2 & Direccion & " >" & Texto & "</a></div>"

        Return Retornar
    End Function

    Public Function Audio(ByVal Opciones As String) As String
        Dim Retornar As String

        ' The element is emitted empty, so the source and controls must come through Opciones.
        Retornar = "<audio " & Opciones & " ></audio>"

        Return Retornar
    End Function

    Public Function Video(ByVal Opciones As String) As String
        Dim Retornar As String

        Retornar = "<video " & Opciones & " ></video>"

        Return Retornar
    End Function


    '        src = "img patch" ,width = "30" ,height = "50"
    Public Function Imagen(ByVal Opciones As String) As String
        Dim Retornar As String

        ' A self-closing tag is used here, unlike the explicit closing tags of audio, video and
        ' iframe.
        Retornar = "<img " & Opciones & " />"

        Return Retornar

    End Function

    Public Function IFrame(ByVal Opciones As String) As String
        Dim Retornar As String

        ' The frame content comes only from attributes in Opciones.
        Retornar = "<iframe " & Opciones & " ></iframe>"

        Return Retornar
    End Function

End Module
