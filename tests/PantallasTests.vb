''' <summary>
''' Pantallas on the screen that Xvfb gives.
''' </summary>
Public Class PantallasTests

    ''' <summary>
    ''' The working area is read once per test. Every expectation is computed from it, so the tests
    ''' hold for any screen size Xvfb provides.
    ''' </summary>
    Private ReadOnly Area As Rectangle = Screen.PrimaryScreen.WorkingArea

    ''' <summary>
    ''' Builds a size object field by field, so Assert.Equal can compare it with what Pantallas
    ''' returns.
    ''' </summary>
    Private Shared Function Medidas(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer) As Pantallas.PantallasMedidasObjeto
        Return New Pantallas.PantallasMedidasObjeto With {.Left = Left, .Top = Top, .Width = Width, .Height = Height}
    End Function

    Private Shared Function Posicion(ByVal Left As Integer, ByVal Top As Integer) As Pantallas.PantallasPosicionObjeto
        Return New Pantallas.PantallasPosicionObjeto With {.Left = Left, .Top = Top}
    End Function

    <Fact>
    Public Sub LasMedidasSonLasDeLaPantalla()
        Assert.Equal(Medidas(Area.Left, Area.Top, Area.Width, Area.Height), Pantallas.MedidasPantalla())
        ' The centre uses integer division, so an odd width or height rounds down.
        Assert.Equal(Posicion(Area.Left + Area.Width \ 2, Area.Top + Area.Height \ 2), Pantallas.PosicionCentroPantalla())
        Dim Menu As Pantallas.PantallasPosicionMenuInicio = Pantallas.PantallasPosicionMenuInicio.Superior
        ' The call returns True and sets the ByRef argument to Ninguna, replacing the value passed
        ' in.
        Assert.True(Pantallas.PosicionMenuInicio(Menu))
        Assert.Equal(Pantallas.PantallasPosicionMenuInicio.Ninguna, Menu)
    End Sub

    <Fact>
    Public Sub PosicionLibreMueveLoQueSeSale()
        ' A 200 × 100 box. A point where it fits inside the area is returned unchanged.
        Dim Cuadro As Pantallas.PantallasMedidasObjeto = Medidas(0, 0, 200, 100)
        Dim Dentro As Pantallas.PantallasPosicionObjeto = Posicion(100, 100)
        Assert.Equal(Posicion(100, 100), Pantallas.PosicionLibre(Dentro, Cuadro))

        Dim Derecha As Pantallas.PantallasPosicionObjeto = Posicion(Area.Right - 50, Area.Top + 100)
        ' Near the right edge, Left moves to Right − 202: the width of 200 plus 2 more. The passed
        ' object is updated too, not only the returned value.
        Assert.Equal(Posicion(Area.Right - 202, Area.Top + 100), Pantallas.PosicionLibre(Derecha, Cuadro))
        Assert.Equal(Area.Right - 202, Derecha.Left)

        Dim Izquierda As Pantallas.PantallasPosicionObjeto = Posicion(Area.Left - 10, Area.Top + 100)
        ' A point left of the area is also moved to Right − 202, the same as one past the right
        ' edge.
        Assert.Equal(Posicion(Area.Right - 202, Area.Top + 100), Pantallas.PosicionLibre(Izquierda, Cuadro))

        Dim Abajo As Pantallas.PantallasPosicionObjeto = Posicion(Area.Left + 100, Area.Bottom - 10)
        ' Near the bottom, Top moves to Bottom − 102: the height of 100 plus 2 more. In the
        ' corner, both moves apply.
        Assert.Equal(Posicion(Area.Left + 100, Area.Bottom - 102), Pantallas.PosicionLibre(Abajo, Cuadro))

        Dim Esquina As Pantallas.PantallasPosicionObjeto = Posicion(Area.Right - 44, Area.Bottom - 48)
        Assert.Equal(Posicion(Area.Right - 202, Area.Bottom - 102), Pantallas.PosicionLibre(Esquina, Cuadro))

        ' A box wider than the area cannot fit anywhere, so (0, 0) is returned.
        Dim Ancho As Pantallas.PantallasMedidasObjeto = Medidas(0, 0, Area.Width + 1, 100)
        Assert.Equal(Posicion(0, 0), Pantallas.PosicionLibre(Dentro, Ancho))
    End Sub

    <Fact>
    Public Sub EncajaElObjetoYNoEncajaEnPantalla()
        Dim Caja As Pantallas.PantallasMedidasObjeto = Medidas(0, 0, 500, 500)
        ' Touching the container's edge still fits: 400 + 100 = 500. At 450 + 100 = 550 the box
        ' spills over.
        Assert.True(Pantallas.EncajaElObjeto(Medidas(10, 10, 100, 100), Caja))
        Assert.True(Pantallas.EncajaElObjeto(Medidas(0, 0, 100, 100), Caja))
        Assert.True(Pantallas.EncajaElObjeto(Medidas(400, 400, 100, 100), Caja))
        Assert.False(Pantallas.EncajaElObjeto(Medidas(-1, 10, 100, 100), Caja))
        Assert.False(Pantallas.EncajaElObjeto(Medidas(10, 10, 100, 9999), Caja))
        Assert.False(Pantallas.EncajaElObjeto(Medidas(450, 10, 100, 100), Caja))
        Assert.False(Pantallas.EncajaElObjeto(Medidas(600, 600, 100, 100), Caja))

        ' A box ending exactly at the right and bottom edges fits. From Right − 24 a 100-wide box
        ' passes the edge by 76 pixels, so it does not fit.
        Assert.False(Pantallas.NoEncajaEnPantalla(Medidas(Area.Left + 10, Area.Top + 10, 100, 100)))
        Assert.False(Pantallas.NoEncajaEnPantalla(Medidas(Area.Right - 100, Area.Bottom - 100, 100, 100)))
        Assert.True(Pantallas.NoEncajaEnPantalla(Medidas(Area.Right - 24, Area.Top + 10, 100, 100)))
        Assert.True(Pantallas.NoEncajaEnPantalla(Medidas(Area.Left + 10, Area.Bottom - 68, 100, 100)))
        ' A negative offset or a size one pixel larger than the area also counts as not fitting.
        Assert.True(Pantallas.NoEncajaEnPantalla(Medidas(Area.Left - 1, Area.Top + 10, 100, 100)))
        Assert.True(Pantallas.NoEncajaEnPantalla(Medidas(Area.Left + 10, Area.Top - 1, 100, 100)))
        Assert.True(Pantallas.NoEncajaEnPantalla(Medidas(Area.Left + 10, Area.Top + 10, Area.Width + 1, 100)))
        Assert.True(Pantallas.NoEncajaEnPantalla(Medidas(Area.Left + 10, Area.Top + 10, 100, Area.Height + 1)))
    End Sub

End Class
