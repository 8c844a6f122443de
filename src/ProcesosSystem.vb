' Gathers information about running processes and runs console network tools, returning their
' results as strings or structures. The WMI functions build a moniker with WinCV, run the same
' all-process query and walk the result. For each process they copy fields into a ProcessItem and
' turn the WMI creation timestamp into separate date and time strings with ObtainDateOrTime.
' GetProcessList and GetProcessListByUser size their arrays with a separate counting query
' (GetProcessCount or GetProcessUserCount) and then fill them in a second pass. The tool wrappers
' start tasklist, ping, netstat or tracert hidden and return the captured standard output. Every
' public routine uses On Error Resume Next, so failures show up as Nothing, zero or partly filled
' results, never as exceptions.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Net.Sockets
Imports System.Net.Mail

Module ProcesosSystem

    ''' <summary>
    ''' Number-word constants are used in place of literals throughout the module; Dieziseis is the
    ''' flags argument of every ExecQuery call, which for WMI scripting is
    ''' wbemFlagReturnImmediately.
    ''' </summary>
    Private Const Uno As Integer = 1
    Private Const Dos As Integer = 2
    Private Const Tres As Integer = 3
    Private Const Cuatro As Integer = 4
    Private Const Cinco As Integer = 5
    Private Const Seis As Integer = 6
    Private Const Siete As Integer = 7
    Private Const Ocho As Integer = 8
    Private Const Cero As Integer = 0
    Private Const Nueve As Integer = 9
    Private Const Diez As Integer = 10
    Private Const Once As Integer = 11
    Private Const Doce As Integer = 12
    Private Const Trece As Integer = 13
    Private Const Catorce As Integer = 14
    Private Const Quince As Integer = 15
    Private Const Dieziseis As Integer = 16
    Private Const Diezisiete As Integer = 17
    Private Const Dieziocho As Integer = 18
    Private Const Diezinueve As Integer = 19
    Private Const Veinte As Integer = 20
    Private Const Veintiuno As Integer = 21
    Private Const Veintidos As Integer = 22
    Private Const Veintitres As Integer = 23
    Private Const Veinticuatro As Integer = 24
    Private Const Veinticinco As Integer = 25
    Private Const Veintiseis As Integer = 26
    Private Const Veintisiete As Integer = 27
    Private Const Veintiocho As Integer = 28
    Private Const Veintinueve As Integer = 29
    Private Const Treinta As Integer = 30
    Private Const Treintaiuno As Integer = 31
    Private Const Treintaidos As Integer = 32
    '----------------------------------------- Constantes de  cadena de caracteres
    Private Const Nada As String = ""
    Private Const Barra As String = "/"
    Private Const Contrabarra As String = "\"
    Private Const Punto As String = "."
    Private Const DosPuntos As String = ":"
    Private Const Asterisco As String = "*"
    '----------------------------------------- Constantes de Win32_Process
    Private Const SeleccionWin32Process As String = "select * from win32_process"

    ''' <summary>
    ''' Per-process snapshot. PHandle receives the process id, just as PID does. PRealSize is the
    ''' on-disk size in bytes of the executable, from FileLen, not memory use. PCreationDate holds
    ''' day/month/year and PCreationTime holds hour:minute as text.
    ''' </summary>
    Public Structure ProcessItem
        Dim PID As Integer
        Dim PHandle As Integer
        Dim PName As String
        Dim PPath As String
        Dim PCommandLine As String
        Dim PRealSize As Long
        Dim PVirtualSize As Long
        Dim PCreationDate As String
        Dim PCreationTime As String
        Dim PNameUser As String
        Dim PNameDomain As String

    End Structure

    ''' <summary>
    ''' PCount is the number of PItem entries actually filled, so callers should loop on it rather
    ''' than on the array bounds.
    ''' </summary>
    Public Structure ProcessList
        Dim PItem() As ProcessItem
        Dim PCount As Integer
    End Structure


    ''' <summary>
    ''' Scans the local .NET process list for the id and returns its MainWindowTitle. The result is
    ''' an empty string for a process without a main window, and stays Nothing when no process has
    ''' that id.
    ''' </summary>
    Public Function GetProcessTitleWindow(ByVal ProcessIdWindow As Integer) As String
        'Obtener titulo de ventana de un proceso
        GetProcessTitleWindow = Nothing

        On Error Resume Next
        Dim ProcessItem As Process
        Dim AllProcess As Process() = System.Diagnostics.Process.GetProcesses
        For Each ProcessItem In AllProcess
            If ProcessItem.Id = ProcessIdWindow Then
                GetProcessTitleWindow = ProcessItem.MainWindowTitle
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Cuts TextStrings at a case-insensitive match of WordStrings. ToLeft uses the first match and
    ''' keeps the text before it; ToRight uses the last match and keeps the text after it. In both
    ''' cases the match itself is kept only when IncludedWord is True.
    ''' </summary>
    Public Function ToPositionWord(ByVal TextStrings As String, ByVal WordStrings As String, ByVal Direction As MFS.MFSStringsDirection, Optional ByVal IncludedWord As Boolean = True) As String
        On Error Resume Next
        Dim PositionWord As Long
        If Direction = MFS.MFSStringsDirection.ToLeft Then
            ' Example: text "abc--def", word "--": InStr gives 4, adding 2-1 gives 5, so Left
            ' returns "abc--"; when the word is excluded, 5-2=3 and the result is "abc". When
            ' there is no match the position stays 0 and the included case returns an empty
            ' string.
            PositionWord = InStr(Uno, TextStrings, WordStrings, CompareMethod.Text)
            If PositionWord > 0 Then PositionWord += Len(WordStrings) - 1
            If IncludedWord = False Then
                PositionWord -= Len(WordStrings)
                ToPositionWord = Left(TextStrings, PositionWord)
            Else
                ToPositionWord = Left(TextStrings, PositionWord)
            End If
        ElseIf Direction = MFS.MFSStringsDirection.ToRight Then
            ' Reversing both strings makes InStr's first hit the last occurrence in the original
            ' text. Example: "a-b-c" with "-" becomes "c-b-a", InStr gives 2, so Left gives "c-",
            ' which reverses to "-c"; excluded, the length is 1 and the result is "c".
            TextStrings = StrReverse(TextStrings)
            WordStrings = StrReverse(WordStrings)
            PositionWord = InStr(Uno, TextStrings, WordStrings, CompareMethod.Text)
            If PositionWord > 0 Then PositionWord += Len(WordStrings) - 1
            If IncludedWord = False Then
                PositionWord -= Len(WordStrings)
                ToPositionWord = StrReverse(Left(TextStrings, PositionWord))
            Else
                ToPositionWord = StrReverse(Left(TextStrings, PositionWord))
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs tasklist with no window and returns its whole standard output. If the start fails, the
    ''' errors are swallowed and the result is Nothing.
    ''' </summary>
    Public Function TaskList() As String

        On Error Resume Next
        Dim strProgramaATraer As String = "tasklist"
        Dim objInfo As ProcessStartInfo = New ProcessStartInfo(strProgramaATraer)

        ' UseShellExecute must be False for RedirectStandardOutput to be allowed.
        objInfo.UseShellExecute = False
        objInfo.ErrorDialog = False
        objInfo.CreateNoWindow = True
        objInfo.RedirectStandardOutput = True

        'Gestionando el proceso
        Dim processProgramaTarea As Process = Process.Start(objInfo)
        Dim readerProceso As StreamReader = processProgramaTarea.StandardOutput
        ' ReadToEnd blocks until the tool closes its output, which normally happens when it exits,
        ' so the call is synchronous.
        Dim stringResultado As String = readerProceso.ReadToEnd
        readerProceso.Close()
        processProgramaTarea.Dispose()

        TaskList = stringResultado


    End Function

    ''' <summary>
    ''' strArgumentos is passed unchanged as the ping command line, so the caller supplies the host
    ''' and any switches. The output comes back as one string after ping finishes.
    ''' </summary>
    Public Function PingToHost(ByVal strArgumentos As String) As String
        On Error Resume Next
        Dim strProgramaATraer As String = "ping"
        '-----------------------------------------
        Dim objInfo As ProcessStartInfo = New ProcessStartInfo(strProgramaATraer, strArgumentos & Nada)
        objInfo.UseShellExecute = False
        objInfo.ErrorDialog = False
        objInfo.CreateNoWindow = True
        objInfo.RedirectStandardOutput = True
        'Gestionando el proceso
        Dim processProgramaTarea As Process = Process.Start(objInfo)
        Dim readerProceso As StreamReader = processProgramaTarea.StandardOutput
        Dim stringResultado As String = readerProceso.ReadToEnd
        readerProceso.Close()
        processProgramaTarea.Dispose()
        'Resultado
        PingToHost = stringResultado
    End Function


    Public Function NetSTAT() As String

        On Error Resume Next
        Dim strProgramaATraer As String = "netstat"
        '-----------------------------------------
        Dim objInfo As ProcessStartInfo = New ProcessStartInfo(strProgramaATraer, "-O")
        objInfo.UseShellExecute = False
        objInfo.ErrorDialog = False
        objInfo.CreateNoWindow = True
        objInfo.RedirectStandardOutput = True
        '-----------------------------------------
        'Gestionando el proceso
        Dim processProgramaTarea As Process = Process.Start(objInfo)
        Dim readerProceso As StreamReader = processProgramaTarea.StandardOutput
        Dim stringResultado As String = readerProceso.ReadToEnd
        readerProceso.Close()
        processProgramaTarea.Dispose()
        'Resultado
        NetSTAT = stringResultado
        ' The modal message box blocks the caller until the user closes it, and only then does the
        ' function return the captured output.
        MsgBox("Finalizado")

    End Function


    Public Function TraceDirection(ByVal strArgumentos As String) As String
        On Error Resume Next
        Dim strProgramaATraer As String = "tracert"
        '-----------------------------------------
        Dim objInfo As ProcessStartInfo = New ProcessStartInfo(strProgramaATraer, " -h 3 -w 10 " & strArgumentos)
        objInfo.UseShellExecute = False
        objInfo.ErrorDialog = False
        objInfo.CreateNoWindow = True
        objInfo.RedirectStandardOutput = True
        '-----------------------------------------
        'Gestionando el proceso
        Dim processProgramaTarea As Process = Process.Start(objInfo)
        Dim readerProceso As StreamReader = processProgramaTarea.StandardOutput
        Dim stringResultado As String = readerProceso.ReadToEnd
        readerProceso.Close()
        processProgramaTarea.Dispose()
        'Resultado
        TraceDirection = stringResultado
    End Function


    ''' <summary>
    ''' Builds the WMI moniker for the cimv2 namespace with impersonation. The default "." targets
    ''' the local computer; a machine name targets a remote one.
    ''' </summary>
    Private Function WinCV(Optional ByVal StringComputer As String = ".") As String
        WinCV = "winmgmts:{impersonationLevel=impersonate}!\\" & StringComputer & "\root\cimv2"
    End Function

    ''' <summary>
    ''' Counts processes whose owner name matches NombreUsuario, ignoring case; the domain is not
    ''' compared.
    ''' </summary>
    Public Function GetProcessUserCount(ByVal NombreUsuario As String, Optional ByVal StringComputer As String = ".") As Integer

        On Error Resume Next
        Dim ColObjetosWmi As WbemScripting.ISWbemObjectSet
        Dim ObjetoWmi As Object
        Dim SWbemServices As WbemScripting.ISWbemServices = CType(GetObject(WinCV(StringComputer)), WbemScripting.ISWbemServices)
        ColObjetosWmi = SWbemServices.ExecQuery(SeleccionWin32Process, "WQL", Dieziseis, Nothing)

        Dim Usuario As String
        Dim Dominio As String
        Dim ResultadoGetOwner As Integer
        Dim ContarProcesos As Integer

        ContarProcesos = Cero

        For Each ObjetoWmi In ColObjetosWmi
            ' Both out values are reset on each pass so that a process whose GetOwner fills
            ' nothing cannot be counted with the previous process's owner.
            Usuario = Nothing
            Dominio = Nothing
            ResultadoGetOwner = ObjetoWmi.GetOwner(Usuario, Dominio)
            If LCase(Usuario) = LCase(NombreUsuario) Then ContarProcesos += Uno
        Next
        Return ContarProcesos

    End Function

    ''' <summary>
    ''' Returns full ProcessItem data for the processes owned by NombreUsuario. It uses a second WMI
    ''' query through GetProcessUserCount to size the array before filling it in order.
    ''' </summary>
    Public Function GetProcessListByUser(ByVal NombreUsuario As String, Optional ByVal StringComputer As String = ".") As ProcessList
        On Error Resume Next
        Dim ContadorDeProcesos As Integer
        Dim NomUsuario As String
        Dim DomUsuario As String
        Dim FechaCreacion As String
        Dim ResultadoGetOwner As Integer

        GetProcessListByUser.PItem = New ProcessItem(Cero) {}


        Dim ColObjetosWmi As WbemScripting.ISWbemObjectSet
        Dim ObjetoWmi As Object
        Dim SWbemServices As WbemScripting.ISWbemServices = CType(GetObject(WinCV(StringComputer)), WbemScripting.ISWbemServices)
        ColObjetosWmi = SWbemServices.ExecQuery(SeleccionWin32Process, "WQL", Dieziseis, Nothing)

        ' With a count of 0 this becomes PItem(-1), an empty array, and PCount ends as 0.
        ReDim GetProcessListByUser.PItem(GetProcessUserCount(NombreUsuario, StringComputer) - Uno)
        ContadorDeProcesos = Cero
        For Each ObjetoWmi In ColObjetosWmi
            NomUsuario = Nothing
            DomUsuario = Nothing
            ResultadoGetOwner = ObjetoWmi.GetOwner(NomUsuario, DomUsuario)
            If LCase(NomUsuario) = LCase(NombreUsuario) Then
                FechaCreacion = Nada
                With GetProcessListByUser.PItem(ContadorDeProcesos)
                    .PID = ObjetoWmi.ProcessId
                    .PHandle = ObjetoWmi.ProcessId
                    .PName = ObjetoWmi.Name
                    .PPath = ObjetoWmi.ExecutablePath
                    ' Processes with no readable executable path make FileLen fail; the error is
                    ' skipped and PRealSize stays at the 0 left by ReDim.
                    .PRealSize = FileLen(.PPath)
                    FechaCreacion = ObjetoWmi.CreationDate
                    .PCreationDate = ObtainDateOrTime(True, FechaCreacion)
                    .PCreationTime = ObtainDateOrTime(False, FechaCreacion)
                    .PCommandLine = ObjetoWmi.CommandLine
                    .PVirtualSize = ObjetoWmi.VirtualSize
                    .PNameUser = NomUsuario
                    .PNameDomain = DomUsuario
                End With
                ContadorDeProcesos += Uno
            End If
        Next
        GetProcessListByUser.PCount = ContadorDeProcesos

    End Function


    ''' <summary>
    ''' Returns the raw WMI process collection for callers that read columns themselves, or Nothing
    ''' if connecting or querying fails.
    ''' </summary>
    Public Function GetColumnProcesses(Optional ByVal StringComputer As String = ".") As WbemScripting.SWbemObjectSet

        On Error Resume Next
        Dim SWbemServices As WbemScripting.ISWbemServices = CType(GetObject(WinCV(StringComputer)), WbemScripting.ISWbemServices)
        GetColumnProcesses = SWbemServices.ExecQuery(SeleccionWin32Process, "WQL", Dieziseis, Nothing)


    End Function


    ''' <summary>
    ''' Like GetProcessListByUser but with no owner filter. The array is sized from GetProcessCount,
    ''' which runs its own query, and the items are filled from this function's query in enumeration
    ''' order.
    ''' </summary>
    Public Function GetProcessList(Optional ByVal StringComputer As String = ".") As ProcessList

        On Error Resume Next
        Dim ContadorDeProcesos As Integer
        Dim ResultadoGetOwner As Integer

        GetProcessList.PItem = New ProcessItem(Cero) {}
        Dim ColObjetosWmi As WbemScripting.ISWbemObjectSet
        Dim ObjetoWmi As Object
        Dim SWbemServices As WbemScripting.ISWbemServices = CType(GetObject(WinCV(StringComputer)), WbemScripting.ISWbemServices)
        ColObjetosWmi = SWbemServices.ExecQuery(SeleccionWin32Process, "WQL", Dieziseis, Nothing)

        ReDim GetProcessList.PItem(Cero To GetProcessCount(StringComputer) - Uno)
        ContadorDeProcesos = Cero

        Dim FechaCreacion As String

        For Each ObjetoWmi In ColObjetosWmi

            FechaCreacion = Nada

            GetProcessList.PItem(ContadorDeProcesos).PID = ObjetoWmi.ProcessId
            GetProcessList.PItem(ContadorDeProcesos).PHandle = ObjetoWmi.ProcessId
            GetProcessList.PItem(ContadorDeProcesos).PName = ObjetoWmi.Name
            GetProcessList.PItem(ContadorDeProcesos).PPath = ObjetoWmi.ExecutablePath
            GetProcessList.PItem(ContadorDeProcesos).PRealSize = FileLen(GetProcessList.PItem(ContadorDeProcesos).PPath)
            FechaCreacion = ObjetoWmi.CreationDate
            GetProcessList.PItem(ContadorDeProcesos).PCreationDate = ObtainDateOrTime(True, FechaCreacion)
            GetProcessList.PItem(ContadorDeProcesos).PCreationTime = ObtainDateOrTime(False, FechaCreacion)
            GetProcessList.PItem(ContadorDeProcesos).PCommandLine = ObjetoWmi.CommandLine
            GetProcessList.PItem(ContadorDeProcesos).PVirtualSize = ObjetoWmi.VirtualSize
            ' The owner name and domain are requested straight into the current item's PNameUser
            ' and PNameDomain fields.
            ResultadoGetOwner = ObjetoWmi.GetOwner(GetProcessList.PItem(ContadorDeProcesos).PNameUser, GetProcessList.PItem(ContadorDeProcesos).PNameDomain)
            ContadorDeProcesos += Uno

        Next
        GetProcessList.PCount = ContadorDeProcesos

    End Function

    ''' <summary>
    ''' Scans all processes for PrcId and fills the result from the first match. If no process
    ''' matches, the default structure is returned: PID 0, sizes 0 and strings Nothing.
    ''' </summary>
    Public Function GetProcessItem(ByVal PrcId As Integer, Optional ByVal StringComputer As String = ".") As ProcessItem

        On Error Resume Next
        Dim ColObjetosWmi As WbemScripting.ISWbemObjectSet
        Dim ObjetoWmi As Object
        Dim SWbemServices As WbemScripting.ISWbemServices = CType(GetObject(WinCV(StringComputer)), WbemScripting.ISWbemServices)
        ColObjetosWmi = SWbemServices.ExecQuery(SeleccionWin32Process, "WQL", Dieziseis, Nothing)

        Dim Usuario As String
        Dim Dominio As String
        Dim FechaCreacion As String
        Dim ResultadoGetOwner As Integer

        For Each ObjetoWmi In ColObjetosWmi
            If PrcId = ObjetoWmi.ProcessId Then
                FechaCreacion = Nada
                GetProcessItem.PID = ObjetoWmi.ProcessId
                GetProcessItem.PHandle = ObjetoWmi.ProcessId
                GetProcessItem.PName = ObjetoWmi.Name
                GetProcessItem.PPath = ObjetoWmi.ExecutablePath
                GetProcessItem.PRealSize = FileLen(GetProcessItem.PPath)
                FechaCreacion = ObjetoWmi.CreationDate
                GetProcessItem.PCreationDate = ObtainDateOrTime(True, FechaCreacion)
                GetProcessItem.PCreationTime = ObtainDateOrTime(False, FechaCreacion)
                GetProcessItem.PCommandLine = ObjetoWmi.CommandLine
                GetProcessItem.PVirtualSize = ObjetoWmi.VirtualSize
                ResultadoGetOwner = ObjetoWmi.GetOwner(Usuario, Dominio)
                GetProcessItem.PNameUser = Usuario
                GetProcessItem.PNameDomain = Dominio

                ' Process ids are unique among live processes, so the scan stops at the first
                ' match.
                Exit For
            End If

        Next

    End Function


    ''' <summary>
    ''' Uses the local .NET process list, not WMI, so it works only on this machine. It returns True
    ''' only when Kill raised no error; an unknown id or a failed kill leaves the default False.
    ''' </summary>
    Public Function KillProcessItem(ByVal PrcId As Integer) As Boolean
        On Error Resume Next
        Dim Proceso As Process
        Dim AllProceso As Process() = System.Diagnostics.Process.GetProcesses
        For Each Proceso In AllProceso
            If PrcId = Proceso.Id Then
                Proceso.Kill()
                If Err.Number = Cero Then
                    KillProcessItem = True
                End If
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the size of the WMI process set, or 0 if the connection or the query fails.
    ''' </summary>
    Public Function GetProcessCount(Optional ByVal StringComputer As String = ".") As Integer
        On Error Resume Next
        GetProcessCount = Cero
        Dim SWbemServices As WbemScripting.ISWbemServices = CType(GetObject(WinCV(StringComputer)), WbemScripting.ISWbemServices)
        Dim ColObjetosWmi As WbemScripting.ISWbemObjectSet = SWbemServices.ExecQuery(SeleccionWin32Process, "WQL", Dieziseis, Nothing)
        GetProcessCount = ColObjetosWmi.Count()
    End Function

    ''' <summary>
    ''' Splits a WMI CIM_DATETIME string in the layout yyyymmddHHMM... and returns either its date
    ''' or its time part.
    ''' </summary>
    Private Function ObtainDateOrTime(ByVal DateTrueTimeFalse As Boolean, ByVal OriginalDateCreation As String) As String
        On Error Resume Next

        'Obtener la fecha o la hora de la cadena de caracteres OriginalDateCreation.
        'DateTrueTimeFalse=False luego obtener la hora.
        'DateTrueTimeFalse=True luego obtener la fecha.
        'Extracción de la cadena de timestamp
        Dim yyyy As String
        Dim mm As String
        Dim dd As String
        Dim tt As String
        Dim mt As String
        Dim RightStringT As String = OriginalDateCreation

        ' The value is a WMI CIM_DATETIME string. yyyy takes chars 1-4 (year), mm chars 5-6
        ' (month), dd chars 7-8 (day), tt chars 9-10 (hour) and mt chars 11-12 (minute), so the
        ' date comes out as day/month/year and the time as hour:minute.
        yyyy = Left(RightStringT, Cuatro)
        ' Each Right call keeps the original length minus the characters already consumed. The
        ' original length minus 4 drops the year, and the next calls (minus 6, 8 and 10) drop two
        ' more characters each, so each Left(…, Dos) reads the next field. For a 25-character
        ' timestamp the kept lengths are 21, 19, 17 and 15.
        Dim IniciaCaracterDeca As Long = Len(OriginalDateCreation) - Cuatro
        RightStringT = Right(RightStringT, IniciaCaracterDeca)
        mm = Left(RightStringT, Dos)
        IniciaCaracterDeca = Len(OriginalDateCreation) - Seis
        RightStringT = Right(RightStringT, IniciaCaracterDeca)
        dd = Left(RightStringT, Dos)
        IniciaCaracterDeca = Len(OriginalDateCreation) - Ocho
        RightStringT = Right(RightStringT, IniciaCaracterDeca)
        tt = Left(RightStringT, Dos)
        IniciaCaracterDeca = Len(OriginalDateCreation) - Diez
        RightStringT = Right(RightStringT, IniciaCaracterDeca)
        mt = Left(RightStringT, Dos)
        ' The date is built in day/month/year order and the time as hour:minute; seconds and the
        ' fraction are dropped.
        If DateTrueTimeFalse = True Then
            ObtainDateOrTime = dd & Barra _
                               & mm & Barra _
                               & yyyy
        Else
            ObtainDateOrTime = tt & DosPuntos _
                            & mt
        End If

    End Function


End Module
