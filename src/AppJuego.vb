' Runs a timer-driven shooting game on a form. A fast timer calls FrameLoop, which redraws a
' single 800×600 bitmap shown in ZonaJuego and advances a string state machine held in
' Juego.Estado. The S key moves from the start, win or game-over screen to "iniciando";
' ActualizaEnemigos then builds three rows of enemies and switches to "jugando", during which the
' keys move and fire the ship. Each frame moves and culls both shot arrays, tests collisions, and
' may end the round as "ganaste" or "gameover", while a second, ten-second timer lowers the whole
' formation. Enemies, Disparos and DisparosEnemigos each keep a zeroed spare element at their end,
' which the add and filter routines rely on.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Math

Public Class AppJuego

    ''' <summary>
    ''' A shot's box: x, y is the top-left corner, Ancho the width and Alto the height, as passed to
    ''' DrawImage and the hit tests. A default value has zero size, which is what the spare array
    ''' slots hold.
    ''' </summary>
    Public Structure ObjetoDisparo
        Dim x As Integer
        Dim y As Integer
        Dim Ancho As Integer
        Dim Alto As Integer
    End Structure

    ''' <summary>
    ''' Estado is "vivo" while the enemy is drawn and hittable and becomes "hit" once struck; Imagen
    ''' is its sprite frame counter and Contador counts the frames of its sideways swing.
    ''' </summary>
    Public Structure ObjetoEnemigo
        Dim x As Integer
        Dim y As Integer
        Dim Ancho As Integer
        Dim Alto As Integer
        Dim Estado As String
        Dim Imagen As Integer
        Dim Contador As Integer
    End Structure

    ''' <summary>
    ''' The hit test uses the full Ancho × Alto box at x, y; Imagen only drives the squeezing
    ''' animation in DrawNave.
    ''' </summary>
    Public Structure ObjetoNave
        Dim x As Integer
        Dim y As Integer
        Dim Ancho As Integer
        Dim Alto As Integer
        Dim Estado As String
        Dim Imagen As Integer
    End Structure

    ''' <summary>
    ''' Estado holds "porcomenzar", "iniciando", "jugando", "ganaste" or "gameover"; the code
    ''' compares these literals exactly, so any other spelling matches no branch.
    ''' </summary>
    Private Structure ObjetoJuego
        Dim Estado As String
    End Structure

    Const Cero As Integer = 0
    Const Uno As Integer = 1
    Const Dos As Integer = 2
    Const Tres As Integer = 3
    Const Cuatro As Integer = 4
    Const Cinco As Integer = 5
    Const Seis As Integer = 6
    Const Siete As Integer = 7
    Const Ocho As Integer = 8
    Const Nueve As Integer = 9
    Const Diez As Integer = 10
    Const Catorce As Integer = 14
    Const Quince As Integer = 15
    Const Veinte As Integer = 20
    Const VeintiCinco As Integer = 25
    Const TreintaiCinco As Integer = 35
    Const Cien As Integer = 100
    ''' <summary>
    ''' OchoCientos and SeisCientos give the 800×600 size of the bitmap and of every full-screen
    ''' image stretched over it.
    ''' </summary>
    Const OchoCientos As Integer = 800
    Const SeisCientos As Integer = 600

    Dim Juego As ObjetoJuego
    Dim Nave As ObjetoNave
    ''' <summary>
    ''' During play this holds 33 enemies plus the zeroed spare at index 33; on the start, win and
    ''' game-over screens it is reset to the spare alone.
    ''' </summary>
    Dim Enemigos As ObjetoEnemigo()
    Dim Disparos As ObjetoDisparo()
    Dim DisparosEnemigos As ObjetoDisparo()
    ''' <summary>
    ''' Pixels the formation has been lowered since the last start; new rows and new enemy shots add
    ''' it to their y.
    ''' </summary>
    Dim EnemigosY As Integer

    ''' <summary>
    ''' The one back buffer: every Draw routine paints through Canvas, and assigning the bitmap to
    ''' ZonaJuego.Image shows the result.
    ''' </summary>
    Public GraficoJuego As New Bitmap(OchoCientos, SeisCientos, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    Public Canvas As Graphics = Graphics.FromImage(GraficoJuego)

    ''' <summary>
    ''' Each of these four screens clears the canvas and stretches one image over the whole bitmap;
    ''' DrawFondo starts every frame, and ActualizaEnemigos calls the other three to replace it.
    ''' </summary>
    Private Sub DrawPorComenzar()
        Canvas.Clear(Color.Black)
        Canvas.DrawImage(ImgPorComenzar.Image, 0, 0, OchoCientos, SeisCientos)
        ZonaJuego.Image = GraficoJuego
    End Sub

    Private Sub DrawGanaste()
        Canvas.Clear(Color.Black)
        Canvas.DrawImage(ImgGanaste.Image, 0, 0, OchoCientos, SeisCientos)
        ZonaJuego.Image = GraficoJuego
    End Sub

    Private Sub DrawGameOver()
        Canvas.Clear(Color.Black)
        Canvas.DrawImage(ImgGameOver.Image, 0, 0, OchoCientos, SeisCientos)
        ZonaJuego.Image = GraficoJuego
    End Sub

    Private Sub DrawFondo()
        Canvas.Clear(Color.Black)
        Canvas.DrawImage(ImgFondo.Image, 0, 0, OchoCientos, SeisCientos)
        ZonaJuego.Image = GraficoJuego
    End Sub

    ''' <summary>
    ''' Imagen runs from 0 to 33 and back to 0, one step per frame; its band picks an inset of 0, 5,
    ''' 10, 15, 10 or 5 px trimmed from top and bottom alike, so the ship squeezes toward its middle
    ''' and back. Example: Imagen 16 draws at y 540 with height 45.
    ''' </summary>
    Private Sub DrawNave()
        If Nave.Imagen >= 0 And Nave.Imagen <= 3 Then
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y, Nave.Ancho, Nave.Alto)
            Nave.Imagen = Nave.Imagen + 1
        ElseIf Nave.Imagen >= 4 And Nave.Imagen <= 8 Then
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y + 5, Nave.Ancho, Nave.Alto - 10)
            Nave.Imagen = Nave.Imagen + 1
        ElseIf Nave.Imagen >= 9 And Nave.Imagen <= 14 Then
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y + 10, Nave.Ancho, Nave.Alto - 20)
            Nave.Imagen = Nave.Imagen + 1
        ElseIf Nave.Imagen >= 15 And Nave.Imagen <= 20 Then
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y + 15, Nave.Ancho, Nave.Alto - 30)
            Nave.Imagen = Nave.Imagen + 1
        ElseIf Nave.Imagen >= 21 And Nave.Imagen <= 26 Then
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y + 10, Nave.Ancho, Nave.Alto - 20)
            Nave.Imagen = Nave.Imagen + 1
        ElseIf Nave.Imagen >= 27 And Nave.Imagen <= 32 Then
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y + 5, Nave.Ancho, Nave.Alto - 10)
            Nave.Imagen = Nave.Imagen + 1
        Else
            Canvas.DrawImage(ImgNave.Image, Nave.x, Nave.y + 5, Nave.Ancho, Nave.Alto - 10)
            Nave.Imagen = 0
        End If
    End Sub

    ''' <summary>
    ''' The For Each variable is a copy of the structure, so the counter is written back through
    ''' Enemigos(i); i advances for every element, living or not, to stay aligned with the array.
    ''' </summary>
    Private Sub DrawEnemigos()
        Dim i As Integer = 0
        For Each Enemigo As ObjetoEnemigo In Enemigos
            If Enemigo.Estado = "vivo" Then
                If Enemigo.Imagen >= 0 And Enemigo.Imagen < 3 Then
                    Canvas.DrawImage(ImgEnemigo1.Image, Enemigo.x, Enemigo.y, Enemigo.Ancho, Enemigo.Alto)
                    Enemigos(i).Imagen = Enemigo.Imagen + 1
                ElseIf Enemigo.Imagen >= 4 And Enemigo.Imagen < 6 Then
                    Canvas.DrawImage(ImgEnemigo2.Image, Enemigo.x, Enemigo.y, Enemigo.Ancho, Enemigo.Alto)
                    Enemigos(i).Imagen = Enemigo.Imagen + 1
                Else
                    Canvas.DrawImage(ImgEnemigo2.Image, Enemigo.x, Enemigo.y, Enemigo.Ancho, Enemigo.Alto)
                    Enemigos(i).Imagen = 0
                End If
            End If
            i = i + 1
        Next
    End Sub

    Private Sub DrawDisparos()
        For Each d As ObjetoDisparo In Disparos
            Canvas.DrawImage(ImgDisparo.Image, d.x, d.y, d.Ancho, d.Alto)
        Next
    End Sub

    Private Sub DrawDisparosEnemigos()
        For Each d As ObjetoDisparo In DisparosEnemigos
            Canvas.DrawImage(ImgDisparoEnemigo.Image, d.x, d.y, d.Ancho, d.Alto)
        Next
    End Sub

    ''' <summary>
    ''' On the three screen states this resets all three arrays to a single spare, stops the descent
    ''' timer, recentres the ship at x 365 and paints the screen, every frame while that state
    ''' lasts.
    ''' </summary>
    Private Sub ActualizaEnemigos()
        If Juego.Estado = "porcomenzar" Then
            ReDim Enemigos(0)
            ReDim Disparos(0)
            ReDim DisparosEnemigos(0)
            TiempoAcercarEnemigo.Enabled = False
            Nave.x = 365
            DrawPorComenzar()
            Exit Sub
        End If

        If Juego.Estado = "gameover" Then
            ReDim Enemigos(0)
            ReDim Disparos(0)
            ReDim DisparosEnemigos(0)
            TiempoAcercarEnemigo.Enabled = False
            Nave.x = 365
            DrawGameOver()
            Exit Sub
        End If

        If Juego.Estado = "ganaste" Then
            ReDim Enemigos(0)
            ReDim Disparos(0)
            ReDim DisparosEnemigos(0)
            TiempoAcercarEnemigo.Enabled = False
            Nave.x = 365
            DrawGanaste()
            Exit Sub
        End If

        ' Builds three rows of 11 enemies, 35 px square and 40 px apart, at y 10, 45 and 80; each
        ' row runs from x 5 to x 405. Starting Imagen values 0, 3 and 4 put the rows out of step
        ' in DrawEnemigos.
        If Juego.Estado = "iniciando" Then
            EnemigosY = 0
            For i As Integer = 0 To 10
                Dim nuevoEnemigo As ObjetoEnemigo
                nuevoEnemigo.x = i * 40 + 5
                nuevoEnemigo.y = 10 + EnemigosY
                nuevoEnemigo.Ancho = 35
                nuevoEnemigo.Alto = 35
                nuevoEnemigo.Estado = "vivo"
                nuevoEnemigo.Imagen = 0
                nuevoEnemigo.Contador = 0
                ' Growing to i + 1 each time leaves the next index empty, so after the last row
                ' the array holds 34 elements and index 33 is the spare; its Estado is Nothing,
                ' which never equals "vivo".
                ReDim Preserve Enemigos(i + 1)
                Enemigos(i) = nuevoEnemigo
            Next
            Dim SubIndice As Integer = 0
            For i As Integer = 11 To 21
                Dim nuevoEnemigo As ObjetoEnemigo
                nuevoEnemigo.x = SubIndice * 40 + 5
                nuevoEnemigo.y = 45 + EnemigosY
                nuevoEnemigo.Ancho = 35
                nuevoEnemigo.Alto = 35
                nuevoEnemigo.Estado = "vivo"
                nuevoEnemigo.Imagen = 3
                nuevoEnemigo.Contador = 0
                ReDim Preserve Enemigos(i + 1)
                Enemigos(i) = nuevoEnemigo
                SubIndice = SubIndice + 1
            Next
            SubIndice = 0
            For i As Integer = 22 To 32
                Dim nuevoEnemigo As ObjetoEnemigo
                nuevoEnemigo.x = SubIndice * 40 + 5
                nuevoEnemigo.y = 80 + EnemigosY
                nuevoEnemigo.Ancho = 35
                nuevoEnemigo.Alto = 35
                nuevoEnemigo.Estado = "vivo"
                nuevoEnemigo.Imagen = 4
                nuevoEnemigo.Contador = 0
                ReDim Preserve Enemigos(i + 1)
                Enemigos(i) = nuevoEnemigo
                SubIndice = SubIndice + 1
            Next
            SonidoComienzo.Ctlcontrols.stop()
            ' The descent timer now fires every 10 s; setting "jugando" makes this block run once
            ' per start.
            TiempoAcercarEnemigo.Interval = 10000
            TiempoAcercarEnemigo.Enabled = True
            Juego.Estado = "jugando"
        End If

        ' Each living enemy's x gains CInt-rounded 20·sin(Contador·π/28) per frame, added to its
        ' current x rather than to a fixed base, so the steps are positive for 28 frames and
        ' negative for the next 28 and the rows sway back and forth. Example: Contador 14 gives
        ' +20, Contador 42 gives −20.
        Dim Indice As Integer = 0
        For Each Enemigo As ObjetoEnemigo In Enemigos
            If Enemigo.Estado = "vivo" Then
                Enemigos(Indice).Contador = Enemigos(Indice).Contador + 1
                Dim Angulo As Double = Enemigos(Indice).Contador * Math.PI / 28
                Enemigos(Indice).x = CInt(Enemigo.x + Math.Sin(Angulo) * 20)
            End If
            ' Every element, dead or spare included, gets one draw from 0 to Length·10 − 1, and
            ' three winning values give each a 3/(Length·10) chance, so about 0.3 enemy shots per
            ' frame whatever the count. Example: 34 elements draw from 0 to 339.
            Dim TirarOno As Integer = aleatorio(0, Enemigos.Length * 10)
            If TirarOno = 4 Or TirarOno = 6 Or TirarOno = 8 Then FireEnemigos()
            Indice = Indice + 1
        Next
    End Sub

    ''' <summary>
    ''' Enemy shots fall 25 px per frame; the loop variable is a copy, so the new value is written
    ''' through the index.
    ''' </summary>
    Private Sub MoverDisparosEnemigos()
        On Error Resume Next
        Dim Indice As Integer = 0
        For Each d As ObjetoDisparo In DisparosEnemigos
            DisparosEnemigos(Indice).y = d.y + 25
            Indice = Indice + 1
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the array with only the shots whose top is still above ZonaJuego's bottom edge,
    ''' using the grow-by-one pattern so the result again ends with a zeroed spare. The previous
    ''' spare has already moved down 25 px, so it is kept as an ordinary zero-sized entry and falls
    ''' with the rest until it passes the bottom.
    ''' </summary>
    Private Sub EliminarDisparosEnemigos()
        On Error Resume Next
        Dim Disparos2(0) As ObjetoDisparo
        Dim Indice As Integer = 0
        For Each d As ObjetoDisparo In DisparosEnemigos
            If d.y < ZonaJuego.Height Then
                ReDim Preserve Disparos2(Indice + 1)
                Disparos2(Indice) = d
                Indice = Indice + 1
            End If
        Next
        DisparosEnemigos = CType(Disparos2.Clone, ObjetoDisparo())
    End Sub

    ''' <summary>
    ''' The shot appears at a random x from 0 to 799 and 5 px below the bottom row's lower edge (80
    ''' + 35 + 5, plus EnemigosY), not under any particular enemy.
    ''' </summary>
    Private Sub FireEnemigos()
        Dim nuevoDisparo As ObjetoDisparo
        nuevoDisparo.x = aleatorio(0, 800)
        nuevoDisparo.y = 120 + EnemigosY
        nuevoDisparo.Ancho = 14
        nuevoDisparo.Alto = 35
        Dim NroElementos As Integer = DisparosEnemigos.Length
        ' ReDim Preserve to the old length adds one element; the new shot overwrites the old spare
        ' at NroElementos − 1 and the added element becomes the new spare. The array must already
        ' hold at least the spare, as Load and the reset paths arrange.
        ReDim Preserve DisparosEnemigos(NroElementos)
        DisparosEnemigos(NroElementos - 1) = nuevoDisparo
    End Sub

    ''' <summary>
    ''' Player shots rise 25 px per frame; one fired at y 540 is at 15 after 21 frames and is
    ''' dropped by EliminarDisparos on the 22nd at −10.
    ''' </summary>
    Private Sub MoverDisparos()
        Dim Indice As Integer = 0
        For Each d As ObjetoDisparo In Disparos
            Disparos(Indice).y = d.y - 25
            Indice = Indice + 1
        Next
    End Sub

    ''' <summary>
    ''' Keeps only shots with y above 0, so the spare (moved to −25) and shots pushed off the top by
    ''' VerificaContacto are dropped; the rebuilt array ends with a fresh spare.
    ''' </summary>
    Private Sub EliminarDisparos()
        On Error Resume Next
        Dim Disparos2(0) As ObjetoDisparo
        Dim Indice As Integer = 0
        For Each d As ObjetoDisparo In Disparos
            If d.y > 0 Then
                ReDim Preserve Disparos2(Indice + 1)
                Disparos2(Indice) = d
                Indice = Indice + 1
            End If
        Next
        Disparos = CType(Disparos2.Clone, ObjetoDisparo())
    End Sub

    Private Sub Fire()
        'Agregar disparo al vector
        Dim nuevoDisparo As ObjetoDisparo
        ' The 14 px shot spans from 10 to 24 px right of the ship's left edge, inside its 35 px
        ' width, and starts at y 540, 15 px below the ship's top.
        nuevoDisparo.x = Nave.x + 10
        nuevoDisparo.y = 540
        nuevoDisparo.Ancho = 14
        nuevoDisparo.Alto = 35
        Dim NroElementos As Integer = Disparos.Length
        ' Same append as FireEnemigos: the spare is overwritten and a new one is added after it.
        ReDim Preserve Disparos(NroElementos)
        Disparos(NroElementos - 1) = nuevoDisparo
        SonidoDisparo.Ctlcontrols.play()
    End Sub

    ''' <summary>
    ''' Rnd() returns a value from 0 up to but not including 1, so after Floor the result lies from
    ''' Minimo to Maximo − 1; aleatorio(0, 800) never returns 800, and equal bounds always give
    ''' Minimo.
    ''' </summary>
    Private Function aleatorio(ByVal Minimo As Integer, ByVal Maximo As Integer) As Integer
        Dim valor As Integer
        Dim diferencia As Integer = Maximo - Minimo
        Dim randomNumber As Double
        randomNumber = Rnd() * diferencia
        randomNumber = Math.Floor(randomNumber)
        valor = CInt(Minimo + randomNumber)
        Return valor
    End Function

    ''' <summary>
    ''' The first test counts the boxes as overlapping when they touch or cross, with b's right and
    ''' bottom edges inclusive but a's exclusive; the two containment tests add only cases where a
    ''' box has zero width or height. Example: two zero-sized boxes at (0, 0) fail the first test,
    ''' since 0 &lt; 0 is false, but pass the second.
    ''' </summary>
    Private Function hitsNave(ByVal a As ObjetoNave, ByVal b As ObjetoDisparo) As Boolean
        hitsNave = False

        If b.x + b.Ancho >= a.x And b.x < a.x + a.Ancho Then
            If b.y + b.Alto >= a.y And b.y < a.y + a.Alto Then
                hitsNave = True
            End If
        End If

        If b.x <= a.x And b.x + b.Ancho >= a.x + a.Ancho Then
            If b.y <= a.y And b.y + b.Alto >= a.y + a.Alto Then
                hitsNave = True
            End If
        End If

        If a.x <= b.x And a.x + a.Ancho >= b.x + b.Ancho Then
            If a.y <= b.y And a.y + a.Alto >= b.y + b.Alto Then
                hitsNave = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Same three tests as hitsNave, with the enemy as the box a and the player shot as b.
    ''' </summary>
    Private Function hitsEnemigo(ByVal a As ObjetoEnemigo, ByVal b As ObjetoDisparo) As Boolean
        hitsEnemigo = False

        If b.x + b.Ancho >= a.x And b.x < a.x + a.Ancho Then
            If b.y + b.Alto >= a.y And b.y < a.y + a.Alto Then
                hitsEnemigo = True
            End If
        End If

        If b.x <= a.x And b.x + b.Ancho >= a.x + a.Ancho Then
            If b.y <= a.y And b.y + b.Alto >= a.y + a.Alto Then
                hitsEnemigo = True
            End If
        End If

        If a.x <= b.x And a.x + a.Ancho >= b.x + b.Ancho Then
            If a.y <= b.y And a.y + a.Alto >= b.y + b.Alto Then
                hitsEnemigo = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Same three tests again; VerificaContacto passes the player shot as a and the enemy shot as
    ''' b.
    ''' </summary>
    Private Function hitsBalas(ByVal a As ObjetoDisparo, ByVal b As ObjetoDisparo) As Boolean
        hitsBalas = False

        If b.x + b.Ancho >= a.x And b.x < a.x + a.Ancho Then
            If b.y + b.Alto >= a.y And b.y < a.y + a.Alto Then
                hitsBalas = True
            End If
        End If

        If b.x <= a.x And b.x + b.Ancho >= a.x + a.Ancho Then
            If b.y <= a.y And b.y + b.Alto >= a.y + a.Alto Then
                hitsBalas = True
            End If
        End If

        If a.x <= b.x And a.x + a.Ancho >= b.x + b.Ancho Then
            If a.y <= b.y And a.y + a.Alto >= b.y + b.Alto Then
                hitsBalas = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs after the frame's moves and culls, so hits are tested at the positions just drawn. The
    ''' win check sits between the enemy pass and the ship pass, so a cleared field ends the round
    ''' before the ship is tested.
    ''' </summary>
    Private Sub VerificaContacto()
        Dim index As Integer = 0
        Dim indexEnemigo As Integer
        If Juego.Estado = "jugando" Then
            For Each d As ObjetoDisparo In Disparos
                indexEnemigo = 0
                For Each e As ObjetoDisparo In DisparosEnemigos
                    If hitsBalas(d, e) = True Then
                        ' Pushing both shots just past their edges, to −35 and Height + 35, lets
                        ' the next frame's culls remove them.
                        Disparos(index).y = 0 - Disparos(index).Alto
                        DisparosEnemigos(indexEnemigo).y = ZonaJuego.Height + DisparosEnemigos(indexEnemigo).Alto
                        ' The zero-sized spares at the ends of both arrays meet here every frame: only a
                        ' real shot plays the sound.
                        If d.Alto > 0 Then SonidoColisionCuetes.Ctlcontrols.play()
                    End If
                    indexEnemigo = indexEnemigo + 1
                Next
                index = index + 1
            Next
            index = 0
            For Each d As ObjetoDisparo In Disparos
                indexEnemigo = 0
                For Each e As ObjetoEnemigo In Enemigos
                    ' d is a copy, so moving the shot below does not change the box this pass
                    ' keeps testing: one shot that touches two enemies marks both.
                    If e.Estado = "vivo" AndAlso hitsEnemigo(e, d) = True Then
                        ' A "hit" enemy is no longer drawn, swung or tested, and no longer keeps
                        ' ExistenVivos true.
                        Enemigos(indexEnemigo).Estado = "hit"
                        Disparos(index).y = 0 - Disparos(index).Alto
                        SonidoColision.Ctlcontrols.play()
                    End If
                    indexEnemigo = indexEnemigo + 1
                Next
                index = index + 1
            Next
        End If
        ' The next frame's ActualizaEnemigos sees "ganaste", clears the arrays and shows the win
        ' image.
        If ExistenVivos() = False And Juego.Estado = "jugando" Then
            Juego.Estado = "ganaste"
            SonidoMusicaJuego.Ctlcontrols.stop()
            SonidoGanaste.Ctlcontrols.play()
        End If
        If Juego.Estado = "jugando" Then
            index = 0
            ' The loop does not stop at the first hit, so several hits in one frame each restart
            ' the sounds.
            For Each d As ObjetoDisparo In DisparosEnemigos
                indexEnemigo = 0
                If hitsNave(Nave, d) = True Then
                    Juego.Estado = "gameover"
                    SonidoMusicaJuego.Ctlcontrols.stop()
                    SonidoColisionNave.Ctlcontrols.play()
                    SonidoFinJuego.Ctlcontrols.play()
                End If
                index = index + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first "vivo" element; an array holding only the spare gives False.
    ''' </summary>
    Private Function ExistenVivos() As Boolean
        ExistenVivos = False
        For Each e As ObjetoEnemigo In Enemigos
            If e.Estado = "vivo" Then
                ExistenVivos = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Order matters: the background clears the canvas first, the ship is drawn before
    ''' ActualizaEnemigos so a screen image can cover it, and shots are moved and culled before they
    ''' are drawn and tested. On "gameover" the rest is skipped; on the start and win screens it
    ''' still runs over arrays holding only spares, so nothing living is drawn.
    ''' </summary>
    Private Sub FrameLoop()
        DrawFondo()
        DrawNave()
        ActualizaEnemigos()
        If Juego.Estado <> "gameover" Then
            DrawEnemigos()
            MoverDisparos()
            EliminarDisparos()
            MoverDisparosEnemigos()
            EliminarDisparosEnemigos()
            DrawDisparos()
            DrawDisparosEnemigos()
            VerificaContacto()
            ZonaJuego.Image = GraficoJuego
        End If
    End Sub

    ''' <summary>
    ''' Space and the arrow keys act only in "jugando", where each arrow press moves the ship 20 px.
    ''' </summary>
    Private Sub AppJuego_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Space Then
            If Juego.Estado = "jugando" Then Fire()
        End If

        If Juego.Estado = "jugando" Then
            If e.KeyCode = Keys.Left Then
                ' Near the left edge the ship snaps to x 1. Example: from 365, 17 presses reach
                ' 25, the 18th gives 5 and the 19th gives 1.
                If Nave.x <= 21 Then
                    Nave.x = 1
                Else
                    Nave.x = Nave.x - 20
                End If
            End If

            If e.KeyCode = Keys.Right Then
                ' With Ancho 35 the limit is x 764, keeping the ship's right edge at 799 inside
                ' the 800 px bitmap; from 365, 19 presses reach 745 and the 20th snaps to 764.
                If Nave.x >= 779 - Nave.Ancho Then
                    Nave.x = 799 - Nave.Ancho
                Else
                    Nave.x = Nave.x + 20
                End If
            End If
        End If

        ' S starts a new round from any screen state; the next frame's ActualizaEnemigos sees
        ' "iniciando" and builds the formation.
        If e.KeyCode = Keys.S Then
            If Juego.Estado = "gameover" Or Juego.Estado = "ganaste" Or Juego.Estado = "porcomenzar" Then
                Juego.Estado = "iniciando"
                SonidoMusicaJuego.Ctlcontrols.play()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ship is 35 × 75 at y 525, so its bottom meets the 600 px bitmap edge. Enemigos gets its
    ''' spare from ActualizaEnemigos in "porcomenzar" on the first frame, before DrawEnemigos reads
    ''' it.
    ''' </summary>
    Private Sub AppJuego_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Nave.x = 365
        Nave.y = 525
        Nave.Alto = 75
        Nave.Ancho = 35
        Juego.Estado = "porcomenzar"
        ReDim Disparos(0)
        ReDim DisparosEnemigos(0)
        ' From here a failing statement is skipped and the next one runs, so one sound that cannot
        ' be set does not keep the game timer from starting.
        On Error Resume Next
        ' Each URL is a sound file name appended to a folder path computed from
        ' Application.ExecutablePath.
        SonidoDisparo.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "Disparo.mp3"
        SonidoColisionCuetes.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "ColisionCuetes.mp3"
        SonidoColisionNave.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "ColisionNave.mp3"
        SonidoColision.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "Colision.mp3"
        SonidoFinJuego.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "Perdido.mp3"
        SonidoGanaste.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "Ganaste.mp3"
        SonidoMusicaJuego.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "MusicaJuego.mp3"
        SonidoComienzo.URL = MFS.RepairFolderPath(MFS.FSOParent(Application.ExecutablePath)) & "BienvenidaAndroidesMalvados.mp3"
        SonidoComienzo.Ctlcontrols.play()
        ' Each tick of IntervaloJuego runs one FrameLoop; the interval asks for a tick every
        ' millisecond.
        IntervaloJuego.Interval = 1
        IntervaloJuego.Enabled = True
    End Sub

    Private Sub IntervaloJuego_Tick(sender As Object, e As EventArgs) Handles IntervaloJuego.Tick
        FrameLoop()
    End Sub

    Private Sub LinkPellenoSoftware_Click(sender As Object, e As EventArgs) Handles LinkPellenoSoftware.Click

    End Sub

    ''' <summary>
    ''' Hands EXPLORER.EXE a quoted web address to open; errors are ignored.
    ''' </summary>
    Private Sub LinkPellenoSoftware_DoubleClick(sender As Object, e As EventArgs) Handles LinkPellenoSoftware.DoubleClick
        On Error Resume Next
        Dim sUrl As String
        sUrl = "https://herramientas.example/home"
        MFS.FileRunCommand(Handle.ToInt32, "EXPLORER.EXE """ & sUrl & """")
    End Sub

    Private Sub TiempoAcercarEnemigo_Tick(sender As Object, e As EventArgs) Handles TiempoAcercarEnemigo.Tick
        Dim Indice As Integer = 0
        For Each Enemigo As ObjetoEnemigo In Enemigos
            ' Only living enemies count; hit enemies and the spare go on down unseen. The bottom
            ' row starts at y = 80, passes 600 after 15 moves, so the game ends on the 16th tick,
            ' 160 s in. As in VerificaContacto, the music stops and the end sound plays.
            If Enemigo.Estado = "vivo" And Enemigo.y > ZonaJuego.Height Then
                Juego.Estado = "gameover"
                SonidoMusicaJuego.Ctlcontrols.stop()
                SonidoFinJuego.Ctlcontrols.play()
                Exit For
            End If
            ' Every element is lowered 35 px, dead ones and the spare too; once an enemy triggers
            ' the end, Exit For leaves the rest unmoved on that tick.
            Enemigos(Indice).y = Enemigo.y + 35
            Indice = Indice + 1
        Next
        ' EnemigosY grows on every tick, so new enemy shots also start 35 px lower each time.
        EnemigosY = EnemigosY + 35
    End Sub

    Private Sub ZonaJuego_Click(sender As Object, e As EventArgs) Handles ZonaJuego.Click

    End Sub
End Class
