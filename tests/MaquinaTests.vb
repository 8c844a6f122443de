''' <summary>
''' Machine's actions: the shell's reach the Shell.Application stand-in, the command lines are
''' written as batch files to the temp folder.
''' </summary>
Public Class MaquinaTests

    <Fact>
    Public Sub LasAccionesDelShellLleganAlShell()
        Dim Salida As New StringWriter()
        ' Console output is redirected so each shell call can be read back. One line per call, in
        ' call order, is expected.
        Console.SetOut(Salida)
        Machine.OpenShutdown()
        Machine.FindFiles()
        Machine.FileRun()
        Machine.MinimizeAllWindows()
        Machine.UndoMinimizeAllWindows()
        Assert.Equal({"shell ShutdownWindows", "shell FindFiles", "shell FileRun", "shell MinimizeAll", "shell UndoMinimizeALL"},
                     Salida.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub LasOrdenesSeEscribenEnLotes()
        Dim Temporal As String = Path.GetTempPath()
        ' Existing temp batch files are recorded so that only the new ones are read and deleted.
        Dim Antes As String() = Directory.GetFiles(Temporal, "TemporalFile*.bat")
        Machine.ShowPanelControl(0)
        Machine.ShowPanelUninstall(0)
        Machine.BloquedMachine(0)
        Machine.CloseSesionMachine(0)
        Machine.SuspendMachine(0)
        Dim Nuevos As String() = Directory.GetFiles(Temporal, "TemporalFile*.bat").Except(Antes).ToArray()
        Dim Lotes As String() = Nuevos.Select(Function(f) File.ReadAllText(f)).ToArray()
        For Each Lote As String In Nuevos
            File.Delete(Lote)
        Next
        ' Five calls produce four batches. SuspendMachine writes none of the four expected
        ' commands.
        Assert.Equal(4, Lotes.Length)
        For Each Orden As String In {"control.exe", "control.exe appwiz.cpl", "rundll32.exe user32.dll,LockWorkStation", "shutdown.exe /l "}
            Assert.Contains("@echo off" & vbNewLine & Orden, Lotes)
        Next
    End Sub

    <Fact>
    Public Sub LasInstanciasSeCuentanPorNombre()
        Assert.True(Machine.IsFirstInstance("ningun-programa-con-este-nombre"))
        ' Two sleep processes run under the same name. "SLEEP" still finds them, so the names are
        ' compared ignoring case. Using disposes both processes after they are killed.
        Using Uno As Process = Process.Start("sleep", "60"), Dos As Process = Process.Start("sleep", "60")
            Assert.False(Machine.IsFirstInstance("SLEEP"))
            Uno.Kill()
            Dos.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub EsAdministradorSiEsRoot()
        ' EsAdministrador is true exactly when the user is root.
        Assert.Equal(Environment.UserName = "root", Machine.EsAdministrador())
    End Sub

End Class
