Imports Shell32
''' <summary>
''' These routines drive session and power actions through the shell, WMI, Windows Forms' power
''' call or a command line. Nearly every routine uses On Error Resume Next, so a failure is silent
''' and the caller gets nothing to check.
''' </summary>
Module Machine

    Public ObjetoShell As Shell32.Shell

    ''' <summary>
    ''' Abre el menu de Apagar
    ''' </summary>
    Public Sub OpenShutdown()
        ' If the COM object cannot be created, the next call fails as well and the routine simply
        ' returns.
        On Error Resume Next
        Dim ShellObjet As Object
        ' A new late-bound Shell.Application object is created on every call; none is kept between
        ' calls.
        ShellObjet = CreateObject("shell.application")
        ' This only shows the Windows shut-down dialog. It does not power off the machine;
        ' ShutdownMachine does that through WMI.
        ShellObjet.ShutdownWindows()
        ShellObjet = Nothing
    End Sub

    ''' <summary>
    ''' Abre el buscador de Windows
    ''' </summary>
    Public Sub FindFiles()
        On Error Resume Next
        Dim ShellObjet As Object
        ' Same pattern as OpenShutdown. A failure to create the object or to call it is ignored.
        ShellObjet = CreateObject("shell.application")
        ShellObjet.FindFiles()
        ShellObjet = Nothing
    End Sub

    ''' <summary>
    ''' Abre el dialogo de ejecutar.
    ''' </summary>
    Public Sub FileRun()
        On Error Resume Next
        Dim ShellObjet As Object
        ShellObjet = CreateObject("shell.application")
        ' This opens the same Run dialog as the Start menu.
        ShellObjet.FileRun()
        ShellObjet = Nothing
    End Sub

    ''' <summary>
    ''' Minimiza todas las ventanas
    ''' </summary>
    Public Sub MinimizeAllWindows()
        On Error Resume Next
        Dim ShellObjet As Object
        ShellObjet = CreateObject("shell.application")
        ' This acts on every top-level window, not only the windows of this program.
        ShellObjet.MinimizeAll()
        ShellObjet = Nothing
    End Sub

    ''' <summary>
    ''' Restaura todas las ventanas
    ''' </summary>
    Public Sub UndoMinimizeAllWindows()
        On Error Resume Next
        Dim ShellObjet As Object
        ShellObjet = CreateObject("shell.application")
        ' This undoes a previous MinimizeAll. If nothing was minimized that way, there is nothing
        ' to restore.
        ShellObjet.UndoMinimizeALL()
        ShellObjet = Nothing
    End Sub

    ''' <summary>
    ''' Muestra el panel de control
    ''' </summary>
    ''' <param name="HandleInteger32">Handle de la clase padre</param>
    Public Sub ShowPanelControl(ByVal HandleInteger32 As Integer)
        On Error Resume Next
        ' The handle is passed through unchanged. Any error from the call is discarded.
        Call MFS.FileRunCommand(HandleInteger32, "control.exe")
    End Sub

    ''' <summary>
    ''' Muestra la pestaña 'Desinstalar programas' del panel de control
    ''' </summary>
    ''' <param name="HandleInteger32">Handle de la clase padre</param>
    Public Sub ShowPanelUninstall(ByVal HandleInteger32 As Integer)
        On Error Resume Next
        ' appwiz.cpl is the Control Panel applet for installed programs.
        Call MFS.FileRunCommand(HandleInteger32, "control.exe appwiz.cpl")
    End Sub

    ''' <summary>
    ''' Comprueba que el Programa no tenga ninguna otra instancia
    ''' </summary>
    ''' <param name="ApplicationName">Nombre de la aplicacion a buscar las instancias</param>
    ''' <returns>True si es la primera instancia, False si hay mas de una.</returns>
    Public Function IsFirstInstance(ByVal ApplicationName As String) As Boolean
        'Bloqueamos cualquier error.
        On Error Resume Next
        'Declaramos la variable que almacenara la cantidad de instancias.
        Dim InstanceCount As Integer = 0
        'Declaramos una variable 'thisProc' de tipo System.Diagnostics.Process
        Dim thisProc As System.Diagnostics.Process
        'Enumeramos todas las instancias de la nuestra
        For Each thisProc In System.Diagnostics.Process.GetProcesses()
            'Comprobamos el nombre en minusculas de la instancia.
            If LCase(thisProc.ProcessName) = LCase(ApplicationName) Then
                'Sumamos 1 a la instanciacion.
                InstanceCount = InstanceCount + 1
            End If
        Next thisProc
        'Comprobamos si es mas de una instancia
        If InstanceCount > 1 Then
            'Si hay mas de una, devolvemos el valor False
            IsFirstInstance = False
        Else
            'Devolvemo el valor True
            IsFirstInstance = True
        End If
    End Function

    ''' <summary>
    ''' Devuelve un valor indicando si el proceso tiene privilegios de administrador
    ''' </summary>
    ''' <returns>Devuelve True si tenemos previlegios de administrador o False si no los tenemos</returns>
    Public Function EsAdministrador() As Boolean
        'Bloqueamos cualquier error.
        On Error Resume Next
        'Indicamos que cambiaremos la politica de seguridad
        Threading.Thread.GetDomain().SetPrincipalPolicy(Security.Principal.PrincipalPolicy.WindowsPrincipal)
        'Verificamos el nombre de usuario actual
        Dim usuario As Security.Principal.WindowsPrincipal = TryCast(Threading.Thread.CurrentPrincipal, Security.Principal.WindowsPrincipal)
        'Devolvemos el valor indicando si es administrador
        Return usuario.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Comprueba el sistema operativo
    ''' </summary>
    ''' <returns>Devuelve una cadena de texto con el nombre del sistema operativo actual.</returns>
    Public Function OSName() As String
        'Bloqueo de errores
        On Error Resume Next
        'Abrimos la instancia WMI, comprobamos la instancia del Sistema Operativo y lo almacenamos en SalidaWMI
        Dim salidaWMI As Object = GetObject("winmgmts:").InstancesOf("Win32_OperatingSystem")
        ' If WMI returns more than one instance, the last Caption read wins. If the query fails,
        ' the result is Nothing.
        Dim SentenciaEnumerada As Object
        'Lo convertimos en un objeto enumarable y recorremos lo obtenido
        For Each SentenciaEnumerada In CType(salidaWMI, IEnumerable)
            'Guardamos la cadena que nos devuelve
            OSName = SentenciaEnumerada.Caption
        Next
        'Liberamos memoria
        SentenciaEnumerada = Nothing : salidaWMI = Nothing
    End Function

    ''' <summary>
    ''' Bloquea la máquina
    ''' </summary>
    ''' <param name="HandleInt">Handle de la clase padre</param>
    Public Sub BloquedMachine(ByRef HandleInt As Integer)
        'Anulamos la captación de errores
        On Error Resume Next
        'punto de programa
        Dim Program As String = "rundll32.exe user32.dll,LockWorkStation"
        'Ejecutamos el programa.
        Call MFS.FileRunCommand(HandleInt, Program)
    End Sub

    ''' <summary>
    ''' Cierra la sesion actual de Windows
    ''' </summary>
    ''' <param name="HandleInt">Handle de la clase padre</param>
    Public Sub CloseSesionMachine(ByRef HandleInt As Integer)
        'Anulamos la captación de errores
        On Error Resume Next
        'Programa
        Dim Program As String = "shutdown.exe /l "
        'Ejecutamos el programa
        Call MFS.FileRunCommand(HandleInt, Program)
    End Sub

    ''' <summary>
    ''' Suspende la máquina
    ''' </summary>
    ''' <param name="HandleInt">Handle de la clase padre</param>
    Public Sub SuspendMachine(ByRef HandleInt As Integer)
        'Anulamos la captación de errores
        On Error Resume Next
        'Suspendemos sin hibernar, sin forzar y dejando los eventos de activación
        Application.SetSuspendState(PowerState.Suspend, False, False)
    End Sub

    ''' <summary>
    ''' Reinicia la máquina utilizando WMI
    ''' </summary>
    ''' <remarks>Este método no necesita permisos de administrador</remarks>
    Public Sub RebootMachine()
        'Anulamos la captación de errores
        On Error Resume Next
        'Carga el elemento WMI
        Dim WMIElement As Object = GetObject("winmgmts:{(Shutdown)}//./root/cimv2").ExecQuery("select * from Win32_OperatingSystem where Primary=true")
        'Lo convertimos en un objeto enumerable y lo recorremos
        For Each SentenciaEnumerada As Object In CType(WMIElement, IEnumerable)
            'Ejecutamos el método reboot
            SentenciaEnumerada.Reboot()
        Next
    End Sub

    ''' <summary>
    ''' Apaga la máquina utilizando WMI
    ''' </summary>
    ''' <remarks>Este método no necesita permisos de administrador.</remarks>
    Public Sub ShutdownMachine()
        'Anulamos la captación de errores
        On Error Resume Next
        'Carga el elemento WMI
        Dim WMIElement As Object = GetObject("winmgmts:{(Shutdown)}//./root/cimv2").ExecQuery("select * from Win32_OperatingSystem where Primary=true")
        'Lo convertimos en un objeto enumerable y lo recorremos
        For Each SentenciaEnumerada As Object In CType(WMIElement, IEnumerable)
            'Ejecutamos el método shutdown
            SentenciaEnumerada.Shutdown()
        Next
    End Sub
End Module
