Imports System.Globalization
Imports System.Threading

''' <summary>
''' DateFunctions parses day/month/year text with CDate, as under the author's Spanish culture.
''' </summary>
Public Class FechasTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so this keeps the thread's culture from
    ''' before the switch and Dispose can restore it.
    ''' </summary>
    Private ReadOnly Cultura As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test runs under es-ES and the old
        ' culture comes back after it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = Cultura
    End Sub

    <Fact>
    Public Sub LasPartesYLosTextosDeUnaFecha()
        ' 2 March 2020 was a Monday, so DiaSemana gives 1 for it and 7 for Sunday 8 March: the
        ' week is counted from Monday.
        Dim Fecha As New Date(2020, 3, 2, 14, 7, 9)
        Assert.Equal("2020", DateFunctions.Ano(Fecha))
        Assert.Equal("03", DateFunctions.Mes(Fecha))
        Assert.Equal("02", DateFunctions.Dia(Fecha))
        Assert.Equal("14", DateFunctions.Hora(Fecha))
        Assert.Equal("07", DateFunctions.Minuto(Fecha))
        Assert.Equal("09", DateFunctions.Segundos(Fecha))
        Assert.Equal(1, DateFunctions.DiaSemana(Fecha))
        Assert.Equal(7, DateFunctions.DiaSemana(New Date(2020, 3, 8)))
        Assert.Equal("Marzo", DateFunctions.TextoMes(3))
        Assert.Equal("Domingo", DateFunctions.TextoDiaSemana(7))
        Assert.Equal("Lunes 02 de Marzo de 2020", DateFunctions.TextoFecha(Fecha))
        Assert.Equal("14:07", DateFunctions.TextoHoraMinutos(Fecha))
        Assert.Equal("14:07:09", DateFunctions.TextoHoraMinutosSegundos(Fecha))
        Assert.Equal(New Date(2020, 3, 2), DateFunctions.FechaSolo(Fecha))
    End Sub

    <Fact>
    Public Sub LosTextosFueraDeRangoSonNothing()
        ' Month 13 and weekday 0 give Nothing rather than raising an error.
        Assert.Null(DateFunctions.TextoMes(13))
        Assert.Null(DateFunctions.TextoDiaSemana(0))
    End Sub

    <Fact>
    Public Sub LasComparacionesMiranCadaParteMayor()
        ' Each comparison needs the larger parts to match as well: the same month in another year,
        ' or the same day number in another month, does not count.
        Dim Fecha As New Date(2020, 3, 2, 14, 7, 0)
        Assert.True(DateFunctions.MismoAno(Fecha, New Date(2020, 11, 30)))
        Assert.False(DateFunctions.MismoAno(Fecha, New Date(2021, 3, 2)))
        Assert.True(DateFunctions.MismoMes(Fecha, New Date(2020, 3, 31)))
        Assert.False(DateFunctions.MismoMes(Fecha, New Date(2021, 3, 2)))
        Assert.True(DateFunctions.MismoDia(Fecha, New Date(2020, 3, 2, 23, 0, 0)))
        Assert.False(DateFunctions.MismoDia(Fecha, New Date(2020, 4, 2)))
        Assert.True(DateFunctions.MismoDiaHora(Fecha, New Date(2020, 3, 2, 14, 59, 0)))
        Assert.False(DateFunctions.MismoDiaHora(Fecha, New Date(2020, 3, 2, 15, 7, 0)))
    End Sub

    <Fact>
    Public Sub LosDiasSiguenLaReglaGregoriana()
        ' 2100 is divisible by 100 but not by 400, so its February has 28 days, while 2000,
        ' divisible by 400, keeps 29.
        Assert.Equal(29, DateFunctions.NumeroDiasMes(New Date(2020, 2, 10)))
        Assert.Equal(28, DateFunctions.NumeroDiasMes(New Date(2100, 2, 10)))
        Assert.Equal(29, DateFunctions.NumeroDiasMes(New Date(2000, 2, 10)))
        Assert.Equal(30, DateFunctions.NumeroDiasMes(New Date(2021, 4, 1)))
        Assert.Equal(366, DateFunctions.NumeroDiasAno(New Date(2020, 6, 1)))
        Assert.Equal(365, DateFunctions.NumeroDiasAno(New Date(2100, 6, 1)))
        ' 1 February is day 31 + 1 = 32 whatever the hour, and 31 December of leap 2020 is day
        ' 366.
        Assert.Equal(32, DateFunctions.NumeroDiaAno(New Date(2021, 2, 1, 12, 0, 0)))
        Assert.Equal(366, DateFunctions.NumeroDiaAno(New Date(2020, 12, 31)))
    End Sub

    <Fact>
    Public Sub LasSemanasEmpiezanEnLunesSinContarElDiaUno()
        ' 1 January 2018 was a Monday, so week 1 is 1–7 January and week 2 starts on the 8th. 1
        ' January 2020 was a Wednesday, so its short week 1 ends on Sunday the 5th and Monday the
        ' 6th opens week 2.
        Assert.Equal(1, DateFunctions.NumeroSemana(New Date(2018, 1, 1)))
        Assert.Equal(1, DateFunctions.NumeroSemana(New Date(2018, 1, 7)))
        Assert.Equal(2, DateFunctions.NumeroSemana(New Date(2018, 1, 8)))
        Assert.Equal(2, DateFunctions.NumeroSemana(New Date(2020, 1, 6)))
        ' 1 January and 31 December 2018 were both Mondays: 52 full weeks end on 30 December and
        ' the last day opens week 53.
        Assert.Equal(53, DateFunctions.NumeroSemanasAno(New Date(2018, 5, 5)))
        ' April 2018 runs from a Sunday to a Monday, so its 30 days touch six Monday-based weeks.
        ' February 2021 starts on a Monday and has 28 days: exactly four.
        Assert.Equal(6, DateFunctions.NumeroSemanasMes(New Date(2018, 4, 15)))
        Assert.Equal(4, DateFunctions.NumeroSemanasMes(New Date(2021, 2, 1)))
    End Sub

End Class
