''' <summary>
''' The game as the program makes it: a shown AppJuego, keys through its KeyDown and frames through
''' FrameLoop and the descent timer's ticks.
''' </summary>
Public Class JuegoTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor points Console.Out here, so the media player's play and stop lines collect
    ''' in this writer for the tests to match.
    ''' </summary>
    Private ReadOnly Salida As New StringWriter()
    ''' <summary>
    ''' A new game for each test, since xUnit builds one instance per test; Dispose closes its form.
    ''' </summary>
    Private ReadOnly Juego As New AppJuego()

    ''' <summary>
    ''' The colours read back with Pixel: the background behind the androids, the game-over screen
    ''' and the win screen.
    ''' </summary>
    Private Shared ReadOnly ColorFondo As Color = Color.FromArgb(0, 0, &H40)
    Private Shared ReadOnly ColorGameOver As Color = Color.FromArgb(&H80, 0, 0)
    Private Shared ReadOnly ColorGanaste As Color = Color.FromArgb(0, &HC0, &HC0)

    Public Sub New()
        Console.SetOut(Salida)
        Juego.Show()
        ' IntervaloJuego is switched off and one frame is drawn by hand, so later frames are only
        ' those the test asks for.
        Juego.IntervaloJuego.Enabled = False
        Cuadro()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Juego.Dispose()
    End Sub

    Private Sub Tecla(ByVal Codigo As Keys)
        ' OnKeyDown is the form's protected method, called through reflection so the KeyDown
        ' handling runs as for a real key press.
        Llama(Juego, "OnKeyDown", New KeyEventArgs(Codigo))
    End Sub

    Private Sub Cuadro(Optional ByVal Veces As Integer = 1)
        For I As Integer = 1 To Veces
            Llama(Juego, "FrameLoop")
        Next
    End Sub

    Private Sub Descenso(Optional ByVal Veces As Integer = 1)
        For I As Integer = 1 To Veces
            ' Calling the timer's OnTick raises Tick, giving one descent step without waiting out
            ' its 10000 ms interval.
            Llama(Juego.TiempoAcercarEnemigo, "OnTick", EventArgs.Empty)
        Next
    End Sub

    ''' <summary>
    ''' S starts the game music at once, and the next frame puts the game in "jugando". Clearing the
    ''' output leaves only what the test itself causes.
    ''' </summary>
    Private Sub Empieza()
        Tecla(Keys.S)
        Cuadro()
        Salida.GetStringBuilder().Clear()
    End Sub

    Private Function Estado() As String
        Return CStr(Campo(Campo(Juego, "Juego"), "Estado"))
    End Function

    Private Function Nave() As AppJuego.ObjetoNave
        Return CType(Campo(Juego, "Nave"), AppJuego.ObjetoNave)
    End Function

    Private Function Enemigos() As AppJuego.ObjetoEnemigo()
        Return CType(Campo(Juego, "Enemigos"), AppJuego.ObjetoEnemigo())
    End Function

    Private Function Disparos(ByVal Nombre As String) As AppJuego.ObjetoDisparo()
        Return CType(Campo(Juego, Nombre), AppJuego.ObjetoDisparo())
    End Function

    ''' <summary>
    ''' A shot, followed by the spare element that the game keeps at the end of its shot arrays.
    ''' </summary>
    Private Sub PonDisparo(ByVal Nombre As String, ByVal x As Integer, ByVal y As Integer)
        ' Replaces the whole array, so any earlier shot is gone; the new shot is 14 by 35 px with
        ' its top-left corner at (x, y).
        PonCampo(Juego, Nombre, New AppJuego.ObjetoDisparo() {New AppJuego.ObjetoDisparo With {.x = x, .y = y, .Ancho = 14, .Alto = 35}, Nothing})
    End Sub

    Private Function Pixel(ByVal x As Integer, ByVal y As Integer) As Integer
        Return CType(CType(Campo(Juego, "ZonaJuego"), PictureBox).Image, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    Private Function Vivos() As Integer
        Return Enemigos().Count(Function(e) e.Estado = "vivo")
    End Function

    <Fact>
    Public Sub LaSComienzaUnaPartidaConTresFilasDeOnceAndroides()
        Tecla(Keys.S)
        Assert.Matches("play .*\\MusicaJuego\.mp3", Salida.ToString())
        Cuadro()

        Assert.Equal("jugando", Estado())
        ' 33 = 3 rows of 11, with android Fila·11 + Columna in each row.
        Assert.Equal(33, Vivos())
        For Fila As Integer = 0 To 2
            For Columna As Integer = 0 To 10
                Dim Enemigo As AppJuego.ObjetoEnemigo = Enemigos()(Fila * 11 + Columna)
                ' Built at x = 5 + 40·column, then one sway step of 20·sin(π/28), about 2 px.
                Assert.Equal(5 + 40 * Columna + 2, Enemigo.x)
                ' Rows are 35 px apart, starting at y 10.
                Assert.Equal(10 + 35 * Fila, Enemigo.y)
            Next
        Next
        ' Starting the game stops the welcome music and starts the descent timer at 10 seconds.
        Assert.Matches("stop .*\\BienvenidaAndroidesMalvados\.mp3", Salida.ToString())
        Assert.True(Juego.TiempoAcercarEnemigo.Enabled)
        Assert.Equal(10000, Juego.TiempoAcercarEnemigo.Interval)
    End Sub

    <Fact>
    Public Sub LasFlechasMuevenLaNaveSoloMientrasSeJuega()
        ' Arrows do nothing before S: the ship stays at its start x of 365. Once playing, each
        ' press moves it 20 px.
        Tecla(Keys.Left)
        Tecla(Keys.Right)
        Tecla(Keys.Right)
        Assert.Equal(365, Nave().x)

        Empieza()
        Tecla(Keys.Left)
        Assert.Equal(345, Nave().x)
        Tecla(Keys.Right)
        Tecla(Keys.Right)
        Assert.Equal(385, Nave().x)
    End Sub

    <Fact>
    Public Sub LaNaveSeQuedaEntreUnoY764()
        Empieza()
        ' 30 steps of 20 px from 365 would pass 0, but x stops at 1. From 1 a right press gives
        ' 21, and 50 more presses stop at 764.
        For I As Integer = 1 To 30
            Tecla(Keys.Left)
        Next
        Assert.Equal(1, Nave().x)
        Tecla(Keys.Right)
        Assert.Equal(21, Nave().x)
        For I As Integer = 1 To 50
            Tecla(Keys.Right)
        Next
        Assert.Equal(764, Nave().x)
    End Sub

    <Fact>
    Public Sub ElEspacioDisparaYElDisparoDerribaUnAndroide()
        ' Space before the game starts makes no shot: no element has a height.
        Tecla(Keys.Space)
        Assert.Equal(0, Disparos("Disparos").Count(Function(d) d.Alto > 0))

        Empieza()
        Tecla(Keys.Space)
        Assert.Matches("play .*\\Disparo\.mp3", Salida.ToString())
        Dim Disparo As AppJuego.ObjetoDisparo = Disparos("Disparos")(0)
        ' The shot starts 10 px right of the ship's 365, at y 540, and one frame moves it up 25 px
        ' to 515.
        Assert.Equal(375, Disparo.x)
        Assert.Equal(540, Disparo.y)
        Cuadro()
        Assert.Equal(515, Disparos("Disparos")(0).y)

        PonDisparo("Disparos", 200, 10)
        Cuadro()
        Assert.Equal(0, Disparos("Disparos").Count(Function(d) d.Alto > 0))

        Dim Blanco As AppJuego.ObjetoEnemigo = Enemigos()(0)
        ' Placed 35 px below the android, one 25 px move leaves it overlapping the android's box,
        ' so that frame marks it "hit" and plays the collision. The next frame no longer draws it,
        ' leaving background at its centre (x + 17, y + 17).
        PonDisparo("Disparos", Blanco.x, Blanco.y + 35)
        Cuadro()
        Assert.Equal("hit", Enemigos()(0).Estado)
        Assert.Matches("play .*\\Colision\.mp3", Salida.ToString())
        Cuadro()
        Assert.Equal(ColorFondo.ToArgb(), Pixel(Blanco.x + 17, Blanco.y + 17))
    End Sub

    <Fact>
    Public Sub LosDisparosQueSeTocanSeVanYElQueTocaLaNaveAcabaElJuego()
        Empieza()
        ' One frame of ordinary play first, to show that no shot crash sound comes without the
        ' placed shots.
        Cuadro()
        Assert.DoesNotContain("ColisionCuetes", Salida.ToString())
        ' Same x and 60 px apart, moving toward each other: one frame brings them into contact,
        ' and by the next both are gone.
        PonDisparo("Disparos", 300, 400)
        PonDisparo("DisparosEnemigos", 300, 340)
        Cuadro()
        Assert.Matches("play .*\\ColisionCuetes\.mp3", Salida.ToString())
        Cuadro()
        Assert.DoesNotContain(Disparos("Disparos"), Function(d) d.x = 300)
        Assert.DoesNotContain(Disparos("DisparosEnemigos"), Function(d) d.x = 300 And d.y > 300)

        ' An enemy shot at the ship's x, 25 px above its y of 525, reaches it in one frame. That
        ' ends the game, stops the music and plays the crash and losing sounds.
        PonDisparo("DisparosEnemigos", Nave().x, 500)
        Cuadro()
        Assert.Equal("gameover", Estado())
        Assert.Matches("stop .*\\MusicaJuego\.mp3", Salida.ToString())
        Assert.Matches("play .*\\ColisionNave\.mp3", Salida.ToString())
        Assert.Matches("play .*\\Perdido\.mp3", Salida.ToString())
        Cuadro()
        Assert.Equal(ColorGameOver.ToArgb(), Pixel(400, 300))
    End Sub

    <Fact>
    Public Sub SinAndroidesVivosSeGana()
        Empieza()
        Dim Lista As AppJuego.ObjetoEnemigo() = Enemigos()
        ' All androids but the first are marked "hit", so the shot that downs Lista(0) leaves none
        ' alive and the same frame declares the win.
        For I As Integer = 1 To 32
            Lista(I).Estado = "hit"
        Next
        PonDisparo("Disparos", Lista(0).x, Lista(0).y + 35)
        Cuadro()
        Assert.Equal("ganaste", Estado())
        Assert.Matches("stop .*\\MusicaJuego\.mp3", Salida.ToString())
        Assert.Matches("play .*\\Ganaste\.mp3", Salida.ToString())
        Cuadro()
        Assert.Equal(ColorGanaste.ToArgb(), Pixel(400, 300))
    End Sub

    <Fact>
    Public Sub CadaDescensoBaja35YPasadoElFondoSePierde()
        Empieza()
        Descenso()
        ' One descent moves every android 35 px: row 0 from 10 to 45, and the last one, row 2 at
        ' 80, to 115.
        Assert.Equal(45, Enemigos()(0).y)
        Assert.Equal(115, Enemigos()(32).y)
        ' With row 2 (indices 22–32) down, index 21, the last of row 1, is the lowest living
        ' android. The game is still on after the descent that takes it past the bottom edge and
        ' is lost on the next one.
        For I As Integer = 22 To 32
            Enemigos()(I).Estado = "hit"
        Next
        Dim Fondo As Integer = CType(Campo(Juego, "ZonaJuego"), PictureBox).Height
        Do While Enemigos()(21).y <= Fondo
            Descenso()
        Loop
        Assert.Equal("jugando", Estado())
        Descenso()
        Assert.Equal("gameover", Estado())
        Assert.Matches("stop .*\\MusicaJuego\.mp3", Salida.ToString())
        Assert.Matches("play .*\\Perdido\.mp3", Salida.ToString())
    End Sub

    <Fact>
    Public Sub LaSEnLaPantallaFinalEmpiezaOtraPartida()
        Empieza()
        ' Descents until the game ends, then one frame for the end screen. After that, S and one
        ' frame put the androids and the ship back at their start positions.
        Do While Estado() = "jugando"
            Descenso()
        Loop
        Cuadro()
        Tecla(Keys.S)
        Cuadro()
        Assert.Equal("jugando", Estado())
        Assert.Equal(33, Vivos())
        Assert.Equal(10, Enemigos()(0).y)
        Assert.Equal(365, Nave().x)
    End Sub

    <Fact>
    Public Sub LaSEnMitadDeUnaPartidaNoHaceNada()
        Empieza()
        ' The downed android stays down, showing that S during play neither restarts nor replays
        ' the music.
        Enemigos()(0).Estado = "hit"
        Tecla(Keys.S)
        Cuadro()
        Assert.Equal("jugando", Estado())
        Assert.Equal(32, Vivos())
        Assert.DoesNotContain("MusicaJuego", Salida.ToString())
    End Sub

    <Fact>
    Public Sub DobleClicEnPellenoSoftwareEscribeElLote()
        Dim Temporal As String = Path.GetTempPath()
        ' Batch files already present are left out, so exactly one new TemporalFile*.bat must come
        ' from the double click; the test deletes it afterwards.
        Dim Antes As String() = Directory.GetFiles(Temporal, "TemporalFile*.bat")
        Llama(Juego.LinkPellenoSoftware, "OnDoubleClick", EventArgs.Empty)
        Dim Nuevos As String() = Directory.GetFiles(Temporal, "TemporalFile*.bat").Except(Antes).ToArray()
        Assert.Single(Nuevos)
        Assert.Equal("@echo off" & vbNewLine & "EXPLORER.EXE ""https://herramientas.example/home""", File.ReadAllText(Nuevos(0)))
        File.Delete(Nuevos(0))
    End Sub

    <Fact>
    Public Sub LasPruebasDeContactoCuentanElBordeIzquierdoYNoElDerecho()
        ' Boxes are 35 px squares at (100, 100). A 14 px shot ending at x 100 (86 + 14) touches
        ' the left edge and counts, while one starting at 135 = 100 + 35 does not. Likewise one
        ' ending at y 100 counts and one starting at 135 does not, and shots inside or covering
        ' the box count.
        Dim Caja As New AppJuego.ObjetoDisparo With {.x = 100, .y = 100, .Ancho = 35, .Alto = 35}
        Dim Nave As New AppJuego.ObjetoNave With {.x = 100, .y = 100, .Ancho = 35, .Alto = 35}
        Dim Enemigo As New AppJuego.ObjetoEnemigo With {.x = 100, .y = 100, .Ancho = 35, .Alto = 35}
        Dim Izquierda As New AppJuego.ObjetoDisparo With {.x = 86, .y = 100, .Ancho = 14, .Alto = 35}
        Dim Derecha As New AppJuego.ObjetoDisparo With {.x = 135, .y = 100, .Ancho = 14, .Alto = 35}
        Dim Encima As New AppJuego.ObjetoDisparo With {.x = 110, .y = 65, .Ancho = 14, .Alto = 35}
        Dim Debajo As New AppJuego.ObjetoDisparo With {.x = 110, .y = 135, .Ancho = 14, .Alto = 35}
        Dim Dentro As New AppJuego.ObjetoDisparo With {.x = 110, .y = 110, .Ancho = 10, .Alto = 10}
        Dim Grande As New AppJuego.ObjetoDisparo With {.x = 90, .y = 90, .Ancho = 60, .Alto = 60}

        ' The same six cases run for the ship, android and shot checks, with the method name as
        ' the failure message.
        For Each Par In {Tuple.Create("hitsNave", CObj(Nave)), Tuple.Create("hitsEnemigo", CObj(Enemigo)), Tuple.Create("hitsBalas", CObj(Caja))}
            Assert.True(CBool(Llama(Juego, Par.Item1, Par.Item2, Izquierda)), Par.Item1)
            Assert.False(CBool(Llama(Juego, Par.Item1, Par.Item2, Derecha)), Par.Item1)
            Assert.True(CBool(Llama(Juego, Par.Item1, Par.Item2, Encima)), Par.Item1)
            Assert.False(CBool(Llama(Juego, Par.Item1, Par.Item2, Debajo)), Par.Item1)
            Assert.True(CBool(Llama(Juego, Par.Item1, Par.Item2, Dentro)), Par.Item1)
            Assert.True(CBool(Llama(Juego, Par.Item1, Par.Item2, Grande)), Par.Item1)
        Next
    End Sub

    <Fact>
    Public Sub AleatorioDaDeMinimoAMaximoMenosUno()
        ' 1000 draws of aleatorio(4, 7) must give exactly 4, 5 and 6: the upper bound is left out,
        ' and equal bounds return that bound.
        Dim Vistos As New HashSet(Of Integer)
        For I As Integer = 1 To 1000
            Vistos.Add(CInt(Llama(Juego, "aleatorio", 4, 7)))
        Next
        Assert.Equal({4, 5, 6}, Vistos.OrderBy(Function(v) v))
        Assert.Equal(5, CInt(Llama(Juego, "aleatorio", 5, 5)))
    End Sub

End Class
