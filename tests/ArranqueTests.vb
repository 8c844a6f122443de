
''' <summary>
''' Shows the game window and pumps Windows messages for up to ten seconds, until the play area
''' first gets an image. It then checks through reflection that the game waits in the "porcomenzar"
''' state with the ship at (365, 525). It also checks that the screen centre has the start colour
''' and that the welcome music's play line reached the captured console.
''' </summary>
Public Class ArranqueTests

    <Fact>
    Public Sub ElProgramaArrancaEnLaPantallaDeInicio()
        Dim Salida As New StringWriter()
        Console.SetOut(Salida)
        Using Juego As New AppJuego()
            Juego.Show()
            Dim Zona As PictureBox = CType(Campo(Juego, "ZonaJuego"), PictureBox)
            Dim Limite As Date = Now.AddSeconds(10)
            Do While Zona.Image Is Nothing And Now < Limite
                Application.DoEvents()
            Loop

            Assert.Equal("porcomenzar", Campo(Campo(Juego, "Juego"), "Estado"))
            Dim Nave As Object = Campo(Juego, "Nave")
            Assert.Equal(365, Campo(Nave, "x"))
            Assert.Equal(525, Campo(Nave, "y"))
            Assert.Equal(Color.FromArgb(0, 128, 255).ToArgb(), CType(Zona.Image, Bitmap).GetPixel(400, 300).ToArgb())
            Assert.Matches("play .*\\BienvenidaAndroidesMalvados\.mp3", Salida.ToString())
        End Using
    End Sub

End Class
