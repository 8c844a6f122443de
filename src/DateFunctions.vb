' Date helpers that split a Date into parts, compare dates by those parts, count days and weeks,
' and build Spanish text for dates and times. Day, month and hour come back as two-digit padded
' strings, which the comparison and formatting functions combine or compare directly. The counting
' functions build "day/month/year" strings, parse them with CDate, and treat a parse error as the
' end of a month. Week numbering depends on DiaSemana returning 1 for Monday. The module keeps no
' shared state, so its functions can be called in any order.
Option Strict Off
Option Explicit On

Module DateFunctions 


    Function NumeroSemanasMes(ByVal Fecha As Date) As Integer
        On Error Resume Next
        Dim Dia As Integer, Mes As Integer, Ano As Integer, I As Integer, DiaSemana1 As Integer, Dia0 As Date, Semanas As Integer

        ' The locals Dia, Mes and Ano hide the module functions of the same names, so the calls
        ' need the DateFunctions prefix. The padded strings such as "03" become Integers through
        ' the implicit conversion that Option Strict Off allows.
        Mes = DateFunctions.Mes(Fecha)
        Ano = DateFunctions.Ano(Fecha)
        Semanas = 1
        Err.Clear()
        For I = 1 To 31
            ' The string is built day first, so it only parses as intended under a day-first
            ' culture. A day the month lacks, such as 31 in April, raises an error that Resume
            ' Next skips, and the check below ends the loop there.
            Dia0 = CDate(I & "/" & Mes & "/" & Ano)
            If Err.Number <> 0 Then Exit For
            DiaSemana1 = DateFunctions.DiaSemana(Dia0)

            ' Counts every Monday except the 1st. A month that starts on Sunday with 31 days has
            ' Mondays on the 2nd, 9th, 16th, 23rd and 30th, which gives 1 + 5 = 6.
            If DiaSemana1 = 1 And I <> 1 Then Semanas = Semanas + 1
            Err.Clear()
        Next I
        Return Semanas
    End Function

    Function MismoDiaHora(ByVal Fecha1 As Date, ByVal Fecha2 As Date) As Boolean
        MismoDiaHora = False
        ' The comparison stops at the hour, so 10:05 and 10:59 on the same day give True.
        If DateFunctions.Dia(Fecha1) = DateFunctions.Dia(Fecha2) And DateFunctions.Mes(Fecha1) = DateFunctions.Mes(Fecha2) And DateFunctions.Ano(Fecha1) = DateFunctions.Ano(Fecha2) And DateFunctions.Hora(Fecha1) = DateFunctions.Hora(Fecha2) Then MismoDiaHora = True
    End Function
    Function MismoAno(ByVal Fecha1 As Date, ByVal Fecha2 As Date) As Boolean
        MismoAno = False
        If DateFunctions.Ano(Fecha1) = DateFunctions.Ano(Fecha2) Then MismoAno = True
    End Function
    Function MismoMes(ByVal Fecha1 As Date, ByVal Fecha2 As Date) As Boolean
        MismoMes = False
        ' Compares the month and the year, so March of two different years gives False.
        If DateFunctions.Mes(Fecha1) = DateFunctions.Mes(Fecha2) And DateFunctions.Ano(Fecha1) = DateFunctions.Ano(Fecha2) Then MismoMes = True
    End Function
    Function MismoDia(ByVal Fecha1 As Date, ByVal Fecha2 As Date) As Boolean
        MismoDia = False
        If DateFunctions.Dia(Fecha1) = DateFunctions.Dia(Fecha2) And DateFunctions.Mes(Fecha1) = DateFunctions.Mes(Fecha2) And DateFunctions.Ano(Fecha1) = DateFunctions.Ano(Fecha2) Then MismoDia = True
    End Function
    Function FechaSolo(ByVal Fecha As Date) As Date
        On Error Resume Next
        ' Rebuilding the date from its day, month and year drops the time of day.
        Return CDate(DateFunctions.Dia(Fecha) & "/" & DateFunctions.Mes(Fecha) & "/" & DateFunctions.Ano(Fecha))
    End Function
    Function ErrorDate(ByVal Fecha As Date) As Boolean
        On Error Resume Next
        If Err.Number <> 0 Then
            ErrorDate = True
        Else
            ErrorDate = False
        End If
    End Function
    Function Ano(ByVal Fecha As Date) As String
        On Error Resume Next
        ' The year is not padded, unlike the other part functions.
        Return CStr(Year(Fecha))
    End Function
    Function Dia(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim Di As String

        ' Padding to two digits, as in day 5 to "05", keeps the string comparisons and the built
        ' date strings in one fixed form.
        Di = CStr(DateAndTime.Day(Fecha))
        If Len(Di) = 1 Then Di = "0" & Di
        Dia = Di

    End Function
    Function DiaSemana(ByVal Fecha As Date) As Integer
        On Error Resume Next
        ' With Monday as the first day, Monday is 1 and Sunday is 7, which matches the Monday
        ' checks in the week counters and the TextoDiaSemana table.
        DiaSemana = Weekday(Fecha, FirstDayOfWeek.Monday)

    End Function
    Function Mes(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim Mes1 As String

        Mes1 = CStr(Month(Fecha))
        If Len(Mes1) = 1 Then Mes1 = "0" & Mes1
        Mes = Mes1

    End Function
    Function Hora(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim H1 As String

        ' Hour gives 0 to 23, so 9 in the evening comes back as "21" and 9 in the morning as "09".
        H1 = CStr(Hour(Fecha))
        If Len(H1) = 1 Then H1 = "0" & H1
        Hora = H1

    End Function
    Function Minuto(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim M1 As String

        M1 = CStr(Minute(Fecha))
        If Len(M1) = 1 Then M1 = "0" & M1
        Minuto = M1

    End Function
    Function Segundos(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim S1 As String

        S1 = CStr(Second(Fecha))
        If Len(S1) = 1 Then S1 = "0" & S1
        Segundos = S1

    End Function
    Function TextoHoraMinutos(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim H As String, M As String

        H = Hora(Fecha)
        M = Minuto(Fecha)
        ' For example, 9 hours and 5 minutes gives "09:05".
        Return H & ":" & M

    End Function
    Function TextoHoraMinutosSegundos(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim H As String, M As String, S As String

        H = Hora(Fecha)
        M = Minuto(Fecha)
        S = Segundos(Fecha)
        Return H & ":" & M & ":" & S

    End Function
    Function NumeroSemanasAno(ByVal Fecha As Date) As Integer
        On Error Resume Next
        ' The week number of 31 December is the count of weeks in the year. For a 365-day year
        ' that starts on Monday, 52 Mondays follow 1 January, so the result is 53.
        Return NumeroSemana(CDate("31/12/" & DateFunctions.Ano(Fecha)))
    End Function
    Function NumeroDiaAno(ByVal Fecha As Date) As Integer
        On Error Resume Next
        Dim DiaSemana1 As Integer, Dia0 As Date, I As Integer, J As Integer, Dias As Integer


        For I = 1 To 12
            For J = 1 To 31
                ' An invalid day such as 30 February raises an error. Clearing it and leaving the
                ' inner loop moves on to the next month.
                Dia0 = CDate(J & "/" & I & "/" & DateFunctions.Ano(Fecha))
                If Err.Number <> 0 Then
                    Err.Clear()
                    Exit For
                End If
                ' Midnight of Fecha's own day is not later than Fecha, so that day is counted
                ' whatever its time. For example, 1 February gives 31 + 1 = 32.
                If Dia0 > Fecha Then Exit For

                Dias = Dias + 1

            Next J
        Next I
        NumeroDiaAno = Dias

    End Function
    Function NumeroSemana(ByVal Fecha As Date) As Integer
        On Error Resume Next
        Dim DiaSemana1 As Integer, Dia0 As Date, I As Integer, J As Integer, S1 As Integer

        ' Starts at 1 and adds one per Monday on or before Fecha, 1 January left out as in
        ' NumeroSemanasMes.
        S1 = S1 + 1
        For I = 1 To 12
            For J = 1 To 31
                Dia0 = CDate(J & "/" & I & "/" & DateFunctions.Ano(Fecha))
                If Err.Number <> 0 Then
                    Err.Clear()
                    Exit For
                End If
                ' Exit For only leaves the day loop, so each later month still runs once and stops
                ' at its first day.
                If Dia0 > Fecha Then Exit For
                If DiaSemana(Dia0) = 1 And (I <> 1 Or J <> 1) Then S1 = S1 + 1
            Next J
        Next I
        Return S1

    End Function
    Function NumeroDiasAno(ByVal Fecha As Date) As Integer
        On Error Resume Next
        Dim Dia As Integer, Mes As Integer, Ano As Integer, I As Integer, J As Integer, D As Integer, Fecha0 As Date


        ' Sums the month lengths from NumeroDiasMes, so the total follows the same Gregorian
        ' leap rule: 366 or 365.
        For I = 1 To 12
            ' Day 1 always exists, so this parse does not fail for any month.
            Fecha0 = CDate("01/" & I & "/" & DateFunctions.Ano(Fecha))
            D = DateFunctions.NumeroDiasMes(Fecha0)

            ' Adding one per day totals the month lengths. Dia here is the local counter, not the
            ' module function.
            For J = 1 To D
                Dia = Dia + 1
            Next J
        Next I
        NumeroDiasAno = Dia

    End Function
    Function NumeroDiasMes(ByVal Fecha As Date) As Integer
        On Error Resume Next
        Dim Dias As Integer, Mes0 As Integer, Ano0 As Integer, Bisi As Integer

        Mes0 = CInt(DateFunctions.Mes(Fecha))
        Ano0 = CInt(DateFunctions.Ano(Fecha))
        ' The Gregorian leap rule: a leap year gives 29 for February, and any other year falls
        ' through to the 28-day table.
        Bisi = If(Date.IsLeapYear(Ano0), 0, 1)

        ' A leap year returns from this first table, so the second Select only runs for other
        ' years.
        If Bisi = 0 Then
            Select Case Mes0
                Case 1
                    NumeroDiasMes = 31
                    Exit Function
                Case 2
                    NumeroDiasMes = 29
                    Exit Function
                Case 3
                    NumeroDiasMes = 31
                    Exit Function
                Case 4
                    NumeroDiasMes = 30
                    Exit Function
                Case 5
                    NumeroDiasMes = 31
                    Exit Function
                Case 6
                    NumeroDiasMes = 30
                    Exit Function
                Case 7
                    NumeroDiasMes = 31
                    Exit Function
                Case 8
                    NumeroDiasMes = 31
                    Exit Function
                Case 9
                    NumeroDiasMes = 30
                    Exit Function
                Case 10
                    NumeroDiasMes = 31
                    Exit Function
                Case 11
                    NumeroDiasMes = 30
                    Exit Function
                Case 12
                    NumeroDiasMes = 31
                    Exit Function

            End Select

        End If


        Select Case Mes0
            Case 1
                Dias = 31
            Case 2
                Dias = 28
            Case 3
                Dias = 31
            Case 4
                Dias = 30
            Case 5
                Dias = 31
            Case 6
                Dias = 30
            Case 7
                Dias = 31
            Case 8
                Dias = 31
            Case 9
                Dias = 30
            Case 10
                Dias = 31
            Case 11
                Dias = 30
            Case 12
                Dias = 31

        End Select
        Return Dias


    End Function
    Function TextoFecha(ByVal Fecha As Date) As String
        On Error Resume Next
        Dim DiaSemana1 As String, Dia1 As String, Mes1 As String
        ' The numeric weekday goes through a string and back to Byte for TextoDiaSemana, and the
        ' padded month "03" converts to 3 the same way.
        DiaSemana1 = CStr(DateFunctions.DiaSemana(Fecha))
        Dia1 = DateFunctions.Dia(Fecha)
        Mes1 = DateFunctions.Mes(Fecha)

        ' A Monday the 5th of March gives "Lunes 05 de Marzo de " followed by the year.
        Return DateFunctions.TextoDiaSemana(CByte(DiaSemana1)) & " " & Dia1 & " de " & DateFunctions.TextoMes(CByte(Mes1)) & " de " & DateFunctions.Ano(Fecha)


    End Function
    Function TextoMes(ByVal Mes1Hasta12 As Byte) As String
        Dim Resultado As String, Dato As Byte

        Dato = Mes1Hasta12

        ' A value outside 1 to 12 matches no case, so Resultado is never set and Nothing is
        ' returned.
        Select Case Dato
            Case 1
                Resultado = "Enero"
            Case 2
                Resultado = "Febrero"
            Case 3
                Resultado = "Marzo"
            Case 4
                Resultado = "Abril"
            Case 5
                Resultado = "Mayo"
            Case 6
                Resultado = "Junio"
            Case 7
                Resultado = "Julio"
            Case 8
                Resultado = "Agosto"
            Case 9
                Resultado = "Septiembre"
            Case 10
                Resultado = "Octubre"
            Case 11
                Resultado = "Noviembre"
            Case 12
                Resultado = "Diciembre"
        End Select
        Return Resultado
    End Function
    Function TextoDiaSemana(ByVal Dia1Hasta7 As Byte) As String
        Dim Resultado As String, Dato As Byte

        Dato = Dia1Hasta7
        ' Numbering starts at Monday, in the order DiaSemana uses. A value outside 1 to 7 returns
        ' Nothing.
        Select Case Dato
            Case 1
                Resultado = "Lunes"
            Case 2
                Resultado = "Martes"
            Case 3
                Resultado = "Miercoles"
            Case 4
                Resultado = "Jueves"
            Case 5
                Resultado = "Viernes"
            Case 6
                Resultado = "Sabado"
            Case 7
                Resultado = "Domingo"
        End Select
        Return Resultado
    End Function


End Module
