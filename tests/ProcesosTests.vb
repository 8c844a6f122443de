''' <summary>
''' ProcesosSystem with real processes. The Windows programs it starts (tasklist, tracert, ping)
''' are small scripts on PATH here that echo their name and arguments.
''' </summary>
Public Class ProcesosTests
    Implements IDisposable

    Private ReadOnly Programas As String = Path.Combine(Path.GetTempPath(), "programas" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' PATH is captured before the constructor changes it, so Dispose can put it back.
    ''' </summary>
    Private ReadOnly Camino As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        Directory.CreateDirectory(Programas)
        For Each Programa As String In {"tasklist", "tracert", "ping"}
            ' Each script echoes its own name followed by its arguments, so a call with no
            ' arguments prints just the name and a newline.
            File.WriteAllText(Path.Combine(Programas, Programa), "#!/bin/sh" & vbLf & "echo " & Programa & " ""$@""" & vbLf)
            ' The scripts have no extension and need the execute bit, and waiting ensures they can
            ' run before any test starts.
            Process.Start("chmod", "+x " & Path.Combine(Programas, Programa)).WaitForExit()
        Next
        ' Prepending with ':' makes these scripts shadow any real programs of the same name.
        Environment.SetEnvironmentVariable("PATH", Programas & ":" & Camino)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' PATH is restored before the folder is deleted, so nothing keeps resolving into a removed
        ' directory.
        Environment.SetEnvironmentVariable("PATH", Camino)
        Directory.Delete(Programas, True)
    End Sub

    <Fact>
    Public Sub LosProgramasDeRedRecibenLosArgumentos()
        Assert.Equal("tasklist" & vbLf, ProcesosSystem.TaskList())
        Assert.Equal("ping -n 1 servidor" & vbLf, ProcesosSystem.PingToHost("-n 1 servidor"))
        ' TraceDirection adds "-h 3 -w 10" in front of the host, while PingToHost passes its text
        ' through unchanged.
        Assert.Equal("tracert -h 3 -w 10 servidor" & vbLf, ProcesosSystem.TraceDirection("servidor"))
    End Sub

    <Fact>
    Public Sub UnProcesoSeMiraYSeMata()
        Using Dormido As Process = Process.Start("sleep", "60")
            ' sleep has no window, so the expected title is read from Process itself rather than
            ' written as a literal.
            Assert.Equal(Process.GetProcessById(Dormido.Id).MainWindowTitle, ProcesosSystem.GetProcessTitleWindow(Dormido.Id))
            Assert.True(ProcesosSystem.KillProcessItem(Dormido.Id))
            Assert.True(Dormido.WaitForExit(5000))
        End Using
        ' -1 is never a valid process id, so lookup yields Nothing and kill reports False.
        Assert.Null(ProcesosSystem.GetProcessTitleWindow(-1))
        Assert.False(ProcesosSystem.KillProcessItem(-1))
    End Sub

    <Fact>
    Public Sub ToPositionWordCortaPorLaPalabra()
        ' The match is case-insensitive ("dos" finds "DOS") but keeps the source casing, the
        ' separator is included unless False is passed, and a missing separator gives "".
        Assert.Equal("clave=", ProcesosSystem.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToLeft))
        Assert.Equal("clave", ProcesosSystem.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToLeft, False))
        Assert.Equal("=valor", ProcesosSystem.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToRight))
        Assert.Equal("valor", ProcesosSystem.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToRight, False))
        Assert.Equal("", ProcesosSystem.ToPositionWord("clave", "=", MFS.MFSStringsDirection.ToLeft))
        Assert.Equal("uno DOS", ProcesosSystem.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToLeft))
        Assert.Equal("uno ", ProcesosSystem.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToLeft, False))
        Assert.Equal("DOS tres", ProcesosSystem.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToRight))
        Assert.Equal(" tres", ProcesosSystem.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToRight, False))
    End Sub

    <Fact>
    Public Sub SinWMILasListasDeProcesosQuedanVacias()
        Assert.Equal(0, ProcesosSystem.GetProcessCount())
        Assert.Equal(0, ProcesosSystem.GetProcessUserCount("root"))
        Assert.Equal(0, ProcesosSystem.GetProcessItem(1).PID)
        Assert.Null(ProcesosSystem.GetColumnProcesses())
    End Sub

End Class
