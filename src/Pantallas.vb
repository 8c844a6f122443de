Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Screen
''' <summary>
''' All measurements here come from the primary screen; other monitors are never read. Bounds is the
''' whole screen, and WorkingArea is the screen minus the taskbar.
''' </summary>
Module Pantallas

#Region "Declaraciones"

    ''' <summary>
    ''' Obtiene el punto donde ha hecho click y se ha guardado en un puntero
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetCursorPos")>
    Private Function GetCursorPos(ByRef lpPoint As POINT_API) As Boolean
    End Function

    ''' <summary>
    ''' Establece la posicion del cursor en las coordenadas obtenidas del click del ratón.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetCursorPos")>
    Private Function SetCursorPos(ByVal X As Integer, ByVal Y As Integer) As Boolean
    End Function

#End Region

#Region "Estructuras"
    ''' <summary>
    ''' Estructura de tipo Puntero donde se guardan cuales son las coordenadas exactas desde donde se ha hecho click
    ''' </summary>
    ''' <remarks>Los valores X e Y son de tipo Integer</remarks>
    Public Structure POINT_API
        ''' <summary>
        ''' The two 32-bit fields, in this order, match the Win32 POINT layout that GetCursorPos
        ''' fills.
        ''' </summary>
        Dim X As Integer
        Dim Y As Integer
    End Structure

    ''' <summary>
    ''' Posición de la pantalla donde se quiere situar un elemento.
    ''' </summary>
    Public Structure PantallasPosicionObjeto
        ''' <summary>
        ''' Top-left corner of a window or box, in screen pixels.
        ''' </summary>
        Dim Left As Integer
        Dim Top As Integer
    End Structure

    ''' <summary>
    ''' Donde se guardan las variables con las dimensiones que vamos a pasar o recoger.
    ''' </summary>
    Public Structure PantallasMedidasObjeto
        ''' <summary>
        ''' Left and Top give the origin, and Width and Height give the size, all in pixels.
        ''' </summary>
        Dim Left As Integer
        Dim Top As Integer
        Dim Width As Integer
        Dim Height As Integer
    End Structure
#End Region


#Region "Posicionamientos"
    ''' <summary>
    ''' Posiciones donde puede venir el menu de inicio
    ''' </summary>
    Public Enum PantallasPosicionMenuInicio
        ''' <summary>
        ''' Ninguna means the working area equals the whole screen, as with an auto-hidden taskbar.
        ''' </summary>
        Superior = 0
        Inferior = 1
        Izquierda = 2
        Derecha = 3
        Ninguna = 4
    End Enum

    ''' <summary>
    ''' Funcion que conseguimos la posicion del menu de inicio
    ''' </summary>
    ''' <param name="Posicion">Dato de tipo PantallasPosicionMenuInicio donde se va a guardar la información por referencia</param>
    ''' <returns>Devuelve True si ha funcionado, incorrecto lo contrario.</returns>
    Public Function PosicionMenuInicio(ByRef Posicion As PantallasPosicionMenuInicio) As Boolean
        'Asignamos el valor indicador de si ha ocurrido o no algún error.
        Dim RetornoCalculo As Boolean = False
        'Pasamos el error
        On Error Resume Next
        'Determinamos la posicion del menu de inicio
        If Screen.PrimaryScreen.Bounds.Left <> Screen.PrimaryScreen.WorkingArea.Left Or Screen.PrimaryScreen.Bounds.Width <> Screen.PrimaryScreen.WorkingArea.Width Then
            ' A taskbar on the left moves WorkingArea.Left away from Bounds.Left. Example: a 1920
            ' px screen with a 60 px bar gives Left 60 and width 1860. If only the width differs,
            ' the bar is on the right.
            If Screen.PrimaryScreen.Bounds.Left <> Screen.PrimaryScreen.WorkingArea.Left Then
                Posicion = PantallasPosicionMenuInicio.Izquierda
                'Validamos la salida.
                RetornoCalculo = True
            Else
                Posicion = PantallasPosicionMenuInicio.Derecha
                'Validamos la salida.
                RetornoCalculo = True
            End If
        End If
        ' This check runs after the horizontal one and overwrites Posicion. When both axes differ,
        ' the result reports top or bottom.
        If Screen.PrimaryScreen.Bounds.Top <> Screen.PrimaryScreen.WorkingArea.Top Or Screen.PrimaryScreen.Bounds.Height <> Screen.PrimaryScreen.WorkingArea.Height Then
            If Screen.PrimaryScreen.Bounds.Top <> Screen.PrimaryScreen.WorkingArea.Top Then
                Posicion = PantallasPosicionMenuInicio.Superior
                'Validamos la salida.
                RetornoCalculo = True
            Else
                ' Same Top but a smaller height means the taskbar is at the bottom. Example: a
                ' 1080 px screen with a 40 px bar gives height 1040.
                Posicion = PantallasPosicionMenuInicio.Inferior
                'Validamos la salida.
                RetornoCalculo = True
            End If
        End If
        'Validamos la entrada
        If RetornoCalculo = False Then
            ' This is reached only when neither axis differs. Every path returns True.
            Posicion = PantallasPosicionMenuInicio.Ninguna
            'Y validamos la salida.
            RetornoCalculo = True
        End If
        'Devolvemos el valor del calculo
        Return RetornoCalculo
    End Function
#End Region


#Region "Tamaños"
    ''' <summary>
    ''' Incorpora un cuadro y una posicion para ver si hay que moverlo
    ''' </summary>
    ''' <param name="PosicionDelCuadro">Dato de tipo PantallasPosicionObjeto con su posicion</param>
    ''' <param name="DimensionesDelCuadro">Dato de tipo PantallasMedidasObjeto con su tamaño actual</param>
    ''' <returns>Devuelve un PantallasPosicionObjeto con su posicion.</returns>
    ''' <remarks>La posicion siempre será la esquina superior izquierda</remarks>
    Public Function PosicionLibre(ByRef PosicionDelCuadro As PantallasPosicionObjeto, ByRef DimensionesDelCuadro As PantallasMedidasObjeto) As PantallasPosicionObjeto
        'Anulamos la captacion de errores
        On Error Resume Next
        ' When the box is wider or taller than the working area, the function exits early. It then
        ' returns the default structure, Left 0 and Top 0.
        Dim Retorno As PantallasPosicionObjeto
        'Declaramos las medidas de la pantalla
        Dim MedidasDeLaPantalla As PantallasMedidasObjeto = MedidasPantalla()
        'Vemos si cabe en el eje X
        If DimensionesDelCuadro.Width > MedidasDeLaPantalla.Width Then
            'Si no cabe salimos de la funcion
            Exit Function
        End If
        'Vemos si cabe en el eje Y
        If DimensionesDelCuadro.Height > MedidasDeLaPantalla.Height Then
            'Si no cabe salimos de la funcion
            Exit Function
        End If
        'comprobamos si hay que moverlo en el eje X
        If PosicionDelCuadro.Left >= MedidasDeLaPantalla.Left And PosicionDelCuadro.Left + DimensionesDelCuadro.Width < MedidasDeLaPantalla.Left + MedidasDeLaPantalla.Width Then
            'Comprobamos si hay que moverlo en el eje Y
            If PosicionDelCuadro.Top >= MedidasDeLaPantalla.Top And PosicionDelCuadro.Top + DimensionesDelCuadro.Height < MedidasDeLaPantalla.Top + MedidasDeLaPantalla.Height Then
                'Si no sale de la pantalla indicamos los valores de Salida para notificar que no se ha necesitado mover el objeto.
                Retorno.Left = PosicionDelCuadro.Left
                ' Neither edge needed moving, so the position is returned as passed.
                Retorno.Top = PosicionDelCuadro.Top
            Else
                'Reposicionamos el valor en el eje Y
                PosicionDelCuadro.Top = MedidasDeLaPantalla.Top + MedidasDeLaPantalla.Height - (DimensionesDelCuadro.Height + 2)
                'Volcamos los valores de la posicion en el valor de salida
                Retorno.Left = PosicionDelCuadro.Left
                ' The bottom is put 2 px above the working area's bottom edge. Example: Top 0,
                ' height 1040 and a 300 px box give Top 738. PosicionDelCuadro is ByRef, so the
                ' caller's value changes too.
                Retorno.Top = PosicionDelCuadro.Top
            End If
        Else
            'Reposicionamos el valor en el eje X
            PosicionDelCuadro.Left = MedidasDeLaPantalla.Left + MedidasDeLaPantalla.Width - (DimensionesDelCuadro.Width + 2)
            If Not (PosicionDelCuadro.Top >= MedidasDeLaPantalla.Top And PosicionDelCuadro.Top + DimensionesDelCuadro.Height < MedidasDeLaPantalla.Top + MedidasDeLaPantalla.Height) Then PosicionDelCuadro.Top = MedidasDeLaPantalla.Top + MedidasDeLaPantalla.Height - (DimensionesDelCuadro.Height + 2)
            'Volcamos los valores de la posicion en el valor de salida
            Retorno.Left = PosicionDelCuadro.Left
            ' Left is recalculated here, and Top by the same rule as above. Example: width 1920 and
            ' a 400 px box give Left 1518. The caller's ByRef value is updated as well.
            Retorno.Top = PosicionDelCuadro.Top
        End If
        Return Retorno
    End Function

    ''' <summary>
    ''' Obtiene el punto donde se ha hecho click y lo devuelve en una variable de tipo PantallasPosicionObjeto
    ''' </summary>
    Public Function GetPosicionCursor() As PantallasPosicionObjeto
        'Anulamos la captación de errores
        On Error Resume Next
        'Declaramos la variable PuntoAPI
        Dim PuntoAPI As POINT_API
        'Declaramos el Retorno en todas las versiones de VB
        Dim Retorno As PantallasPosicionObjeto
        'Actualizamos la posicion en el objeto PISTOLERO y la asignamos a la variable Api
        GetCursorPos(PuntoAPI)
        'Asignamos al retorno los valores de la posicion.
        Retorno.Left = PuntoAPI.X
        ' The Boolean result of GetCursorPos is not read, and the coordinates are copied as they
        ' stand.
        Retorno.Top = PuntoAPI.Y
        'Devolvemos el valor Retorno
        Return Retorno
    End Function

    ''' <summary>
    ''' Establece el punto donde ha hecho click guardado para ponerlo
    ''' </summary>
    ''' <param name="Posicion">Variable de tipo PantallasPosicionObjeto en las coordenadas que se debe mover el cursor.</param>
    ''' <remarks>Por referencia</remarks>
    Public Sub SetPosicionCursor(ByRef Posicion As PantallasPosicionObjeto)
        'Anulamos la captación de errores
        On Error Resume Next
        'Declaramos la variable PuntoAPI
        Dim PuntoAPI As POINT_API
        'Asignamos a las posiciones X e Y los valores de Posicion
        PuntoAPI.X = Posicion.Left
        ' Coordinates are screen pixels, the same system that GetPosicionCursor returns.
        PuntoAPI.Y = Posicion.Top
        'Actualizamos el objeto PISTOLERO y la asignamos a la variable Api
        SetCursorPos(PuntoAPI.X, PuntoAPI.Y)
    End Sub

    ''' <summary>
    ''' Metodo que comprueba si cabe un objeto en otro.
    ''' </summary>
    ''' <param name="EsteObjeto">Objeto que queremos saber si cabe dentro del otro</param>
    ''' <param name="DentroDeEsteObjeto">Objeto en el cual queremos averiguar si cabe el objeto 1</param>
    ''' <returns>Devuelve True si el objeto 1 cabe dentro del objeto 2</returns>
    Public Function EncajaElObjeto(ByRef EsteObjeto As PantallasMedidasObjeto, ByRef DentroDeEsteObjeto As PantallasMedidasObjeto) As Boolean
        'Anulamos la captación de errores
        On Error Resume Next
        'Creamos la variable de salida
        Dim Retorno As Boolean = False
        'Validamos la posición izquierda.
        If EsteObjeto.Left >= DentroDeEsteObjeto.Left And EsteObjeto.Top >= DentroDeEsteObjeto.Top And EsteObjeto.Left + EsteObjeto.Width <= DentroDeEsteObjeto.Left + DentroDeEsteObjeto.Width And EsteObjeto.Top + EsteObjeto.Height <= DentroDeEsteObjeto.Top + DentroDeEsteObjeto.Height Then
            'Si es verdadera, a la salida le asignamos un valor positivo.
            Retorno = True
        End If
        'Devolvemos el valor de salida.
        Return Retorno
    End Function

    ''' <summary>
    ''' Metodo que comprueba si cabe un objeto en la pantalla total.
    ''' </summary>
    ''' <param name="MedidasDelObjeto">Objeto que queremos saber si cabe en la pantalla.</param>
    ''' <returns>Devuelve True si no cabe en la Pantalla, False si cabe.</returns>
    ''' <remarks>Las medidas del objeto tienen que venir con Left y Top ademas de Height y Width</remarks>
    Public Function NoEncajaEnPantalla(ByRef MedidasDelObjeto As PantallasMedidasObjeto) As Boolean
        'Anulamos la captación de errores
        On Error Resume Next
        'Creamos la variable de salida
        Dim Retorno As Boolean = False
        'Declaramos las medidas de la pantalla
        Dim MedidasDeLaPantalla As PantallasMedidasObjeto = MedidasPantalla()
        'Validamos la posicion izquierda
        If MedidasDeLaPantalla.Left > MedidasDelObjeto.Left Then
            ' The tests run in order, and the first that holds sets True. The object's right and
            ' bottom edges (Left + Width, Top + Height) are compared with the screen's.
            Retorno = True
        ElseIf MedidasDeLaPantalla.Top > MedidasDelObjeto.Top Then
            Retorno = True
        ElseIf MedidasDeLaPantalla.Left + MedidasDeLaPantalla.Width < MedidasDelObjeto.Left + MedidasDelObjeto.Width Then
            Retorno = True
        ElseIf MedidasDeLaPantalla.Top + MedidasDeLaPantalla.Height < MedidasDelObjeto.Top + MedidasDelObjeto.Height Then
            Retorno = True
        End If
        'Devolvemos el valor
        Return Retorno
    End Function

    ''' <summary>
    ''' Obtenemos las dimensiones de la pantalla
    ''' </summary>
    ''' <returns>Devuelve un valor de tipo PantallasMedidasObjeto</returns>
    Public Function MedidasPantalla() As PantallasMedidasObjeto
        'Anulamos la captación de errores
        On Error Resume Next
        'Creamos el retorno
        Dim Retorno As PantallasMedidasObjeto
        'Leemos la posicion y dimensiones de la pantalla.
        Retorno.Left = PrimaryScreen.WorkingArea.Left
        ' Left or Top is nonzero only when the taskbar sits on that side of the primary screen.
        Retorno.Top = PrimaryScreen.WorkingArea.Top
        Retorno.Width = PrimaryScreen.WorkingArea.Width
        Retorno.Height = PrimaryScreen.WorkingArea.Height
        'Devolvemos el valor de salida
        Return Retorno
    End Function

    ''' <summary>
    ''' Calcula la posicion del centro del objeto pantalla
    ''' </summary>
    ''' <returns>Devuelve la posicion del centro de la pantalla en el objeto PantallasPosicionObjeto</returns>
    Public Function PosicionCentroPantalla() As PantallasPosicionObjeto
        'Anulamos la captación de errores
        On Error Resume Next
        'Creamos el valor de retorno
        Dim Retorno As PantallasPosicionObjeto
        'Le asignamos sus posiciones
        Retorno.Left = PrimaryScreen.WorkingArea.Left + PrimaryScreen.WorkingArea.Width \ 2
        ' The working area's origin plus half its size, using integer division. Example: 1920 x
        ' 1040 at 0, 0 gives 960, 520, and an odd size rounds down, so 1365 gives 682.
        Retorno.Top = PrimaryScreen.WorkingArea.Top + PrimaryScreen.WorkingArea.Height \ 2
        'Devolvemos el valor
        Return Retorno
    End Function
#End Region

End Module
