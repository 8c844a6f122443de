Imports Microsoft.Win32

''' <summary>
''' MFS's jobs on this machine, each in a fresh temp folder, through the Scripting replacement and
''' the shell stand-ins. Paths are joined with "\" as the module does (MONO_IOMAP=all).
''' </summary>
Public Class MFSTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets its own folder under the system temp path, because xUnit creates a new class
    ''' instance for each test. The "N" format gives 32 hex digits with no dashes, so the folder
    ''' name is a single path segment.
    ''' </summary>
    Private ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "mfs" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Salida As New StringWriter()

    ''' <summary>
    ''' Creates the folder before any test writes into it. Console.SetOut is process-wide, so
    ''' console output from later code in the run also ends up in Salida.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Carpeta)
        Console.SetOut(Salida)
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. It deletes the folder recursively, which also removes
    ''' files and subfolders the test created.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Carpeta, True)
    End Sub

    ''' <summary>
    ''' Writes a file with the given content (default "x") and returns its path. The path is joined
    ''' with "\" so it matches how MFS builds paths. An existing file with the same name is
    ''' overwritten.
    ''' </summary>
    Private Function Archivo(ByVal Nombre As String, Optional ByVal Datos As String = "x") As String
        Dim Ruta As String = Carpeta & "\" & Nombre
        File.WriteAllText(Ruta, Datos)
        Return Ruta
    End Function

    ''' <summary>
    ''' Turns a sheet read from disk into a jagged array with one inner array per column.
    ''' Assert.Equal can then compare it cell by cell with the data that was written.
    ''' </summary>
    Private Function Columnas(ByVal Leida As MFS.MFSFileDataSheetsColumn) As String()()
        Return Leida.Column.Select(Function(c) c.Item).ToArray()
    End Function

    <Fact>
    Public Sub LasRutasSeResuelvenEnElSistemaDeArchivos()
        Dim Texto As String = Archivo("datos.txt")
        ' The subfolder is made with "/" through .NET, while MFS is queried with "\". Both must
        ' name the same folder for the FSOParent check below.
        Directory.CreateDirectory(Carpeta & "/sub")

        ' FSOParent gives the same parent, with no trailing separator, for a file and for a
        ' folder.
        Assert.Equal(Carpeta, MFS.FSOParent(Texto))
        Assert.Equal(Carpeta, MFS.FSOParent(Carpeta & "\sub"))
        Assert.Equal(MFS.MFSFileSystemObjectType.FileType, MFS.FSOType(Texto))
        Assert.Equal(MFS.MFSFileSystemObjectType.FolderType, MFS.FSOType(Carpeta))
        ' The root "/" is classed as a drive, not a folder.
        Assert.Equal(MFS.MFSFileSystemObjectType.DriveType, MFS.FSOType("/"))
        Assert.Equal(MFS.MFSFileSystemObjectType.NothingType, MFS.FSOType(Carpeta & "\no"))
        ' StringParentFolder and RepairFolderPath work on text alone, so Windows paths work
        ' without those folders existing. RepairFolderPath adds a "\" only when one is missing.
        Assert.Equal("C:\Datos\Juego", MFS.StringParentFolder("C:\Datos\Juego\partida.txt"))
        Assert.Equal("C:\Datos\", MFS.RepairFolderPath("C:\Datos"))
        Assert.Equal("C:\Datos\", MFS.RepairFolderPath("C:\Datos\"))

        ' datos.txt already exists, so the first free name gets the suffix 1: datos1.txt.
        ' FreeFolderPath accepts a base with a trailing "\" and also gives sub1, because sub
        ' exists.
        Assert.Equal(Carpeta & "\datos1.txt", MFS.FreeFilePath(Carpeta, "txt", "datos"))
        Assert.Equal(Carpeta & "\sub1", MFS.FreeFolderPath(Carpeta & "\", "sub"))
        Assert.Equal("datos.txt", MFS.FileName(Texto))
        ' Passing False drops the extension. A name with no dot, such as README, comes back
        ' unchanged.
        Assert.Equal("datos", MFS.FileName(Texto, False))
        Assert.Equal("README", MFS.FileName(Carpeta & "\README", False))
        ' The extension is returned without its dot.
        Assert.Equal("txt", MFS.FileExtension(Texto))
        Assert.True(MFS.FileExist(Texto))
        Assert.True(MFS.FolderExist(Carpeta))
        Assert.True(MFS.DriveExist("/"))
    End Sub

    <Fact>
    Public Sub LoQueNoExisteSeDiceSinError()
        Assert.False(MFS.FileExist(Carpeta & "\no.txt"))
        Assert.False(MFS.FileExist(""))
        Assert.False(MFS.FolderExist(Carpeta & "\no"))
        Assert.False(MFS.DriveExist("Q:"))
        ' A base folder that does not exist gives Nothing instead of a path.
        Assert.Null(MFS.FreeFolderPath(Carpeta & "\no"))
        ' A drive root has no parent, so it is returned as it is.
        Assert.Equal("C:\", MFS.StringParentFolder("C:\"))
        Assert.Null(MFS.StringParentFolder(Nothing))
        ' With no extension given, "Tmp" is used. nuevo.Tmp does not exist, so no number is added.
        Assert.Equal(Carpeta & "\nuevo.Tmp", MFS.FreeFilePath(Carpeta, FileName:="nuevo"))
    End Sub

    <Fact>
    Public Sub ElTipoDeArchivoSaleDeSuExtension()
        ' Each file holds only "x", so the type comes from the extension alone. The upper-case
        ' "PNG" shows the match ignores case.
        Assert.True(MFS.FileIsImage(Archivo("a.PNG")))
        Assert.True(MFS.FileIsAudio(Archivo("a.mp3")))
        Assert.True(MFS.FileIsVideo(Archivo("a.mkv")))
        Assert.True(MFS.FileIsText(Archivo("a.ini")))
        Assert.True(MFS.FileIsRichText(Archivo("a.rtf")))
        Assert.True(MFS.FileIsPDF(Archivo("a.pdf")))
        Assert.True(MFS.FileIsZIP(Archivo("a.zip")))
        ' A missing file gives False even when its extension matches, so the file must also exist.
        Assert.False(MFS.FileIsImage(Carpeta & "\falta.png"))
        Assert.False(MFS.FileIsAudio(Archivo("a.txt")))
    End Sub

    <Fact>
    Public Sub LasCarpetasSeCreanCuentanRenombranYBorran()
        Dim Nueva As String = Carpeta & "\nueva"
        Assert.True(MFS.FolderCreate(Nueva))
        Assert.True(Directory.Exists(Nueva))
        ' Creating a folder that already exists returns False. The next call creates three nested
        ' levels in one step.
        Assert.False(MFS.FolderCreate(Nueva))
        Assert.True(MFS.FolderCreate(Carpeta & "\p\q\r"))
        Assert.True(Directory.Exists(Carpeta & "/p/q/r"))

        Directory.CreateDirectory(Nueva & "/hija")
        File.WriteAllText(Nueva & "/uno.mp3", "123")
        File.WriteAllText(Nueva & "/dos.MP3", "45")
        File.WriteAllText(Nueva & "/tres.txt", "6")
        File.WriteAllText(Nueva & "/hija/cuatro.txt", "7890")
        Assert.Equal("nueva", MFS.FolderName(Nueva))
        ' The size counts files in subfolders: 3 + 2 + 1 + 4 = 10 bytes, returned as a string. The
        ' file count of 3 covers only files directly in the folder, so cuatro.txt in hija is not
        ' counted.
        Assert.Equal("10", MFS.FolderSizeBytes(Nueva))
        Assert.Equal(3, MFS.FolderFilesCount(Nueva))
        Assert.Equal(1, MFS.FolderSubFoldersCount(Nueva))
        ' "mp3" matches both uno.mp3 and dos.MP3, so this comparison ignores case. With no
        ' extension given, all 3 direct files are counted.
        Assert.Equal(2, MFS.FolderFilesCountByExtension(Nueva, "mp3"))
        Assert.Equal(3, MFS.FolderFilesCountByExtension(Nueva))
        Assert.Equal(0, MFS.FolderFilesCountByExtension(Nueva, "wav"))

        ' SetFolderName takes only the new name and keeps the folder in the same parent.
        MFS.SetFolderName(Nueva, "otra")
        Assert.True(Directory.Exists(Carpeta & "/otra"))
        Assert.True(MFS.FolderDelete(Carpeta & "\otra"))
        Assert.False(Directory.Exists(Carpeta & "/otra"))
        ' Deleting a folder that is gone returns False, and FolderName then gives Nothing.
        Assert.False(MFS.FolderDelete(Carpeta & "\otra"))
        Assert.Null(MFS.FolderName(Carpeta & "\otra"))
    End Sub

    <Fact>
    Public Sub LasCarpetasEspecialesSonLasDeEstaMaquina()
        ' The temp path is compared without its trailing "/", because SpecialFolder returns it
        ' with no separator at the end.
        Dim Temporal As String = Path.GetTempPath().TrimEnd("/"c)
        Assert.Equal(Temporal, MFS.SpecialFolder(MFS.MFSSpecialFolder.TempFolder))
        Assert.Equal(Environment.SystemDirectory, MFS.SpecialFolder(MFS.MFSSpecialFolder.SystemFolder))
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Windows), MFS.SpecialFolder(MFS.MFSSpecialFolder.WindowsFolder))
        Assert.Equal(Temporal, MFS.SpecialDirectory(MFS.MFSSpecialDirectory.UserTemp))
        Assert.Equal(Environment.GetEnvironmentVariable("ProgramFiles"), MFS.SpecialDirectory(MFS.MFSSpecialDirectory.ProgramFiles))
        ' With no argument, SpecialDirectory returns the desktop directory.
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), MFS.SpecialDirectory())
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), MFS.SpecialDirectory(MFS.MFSSpecialDirectory.UserMyDocs))
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), MFS.SpecialDirectory(MFS.MFSSpecialDirectory.UserDataOfProgram))

        ' UserRecent is read from the "Recent" value under this Shell Folders key. The test writes
        ' that value, then removes it in Finally so the key is restored even if the assertion
        ' fails. After removal the call gives Nothing.
        Const Clave As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders"
        Registry.SetValue(Clave, "Recent", Carpeta)
        Try
            Assert.Equal(Carpeta, MFS.SpecialDirectory(MFS.MFSSpecialDirectory.UserRecent))
        Finally
            Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", True).DeleteValue("Recent")
        End Try
        Assert.Null(MFS.SpecialDirectory(MFS.MFSSpecialDirectory.UserRecent))
    End Sub

    <Fact>
    Public Sub LosDatosEscritosSeLeenIgual()
        Dim Ruta As String = Carpeta & "\datos.txt"
        ' 12000 numbered lines joined with CRLF make more than 100000 characters, so large data
        ' must round-trip exactly.
        Dim Largo As String = String.Join(vbCrLf, Enumerable.Range(1, 12000).Select(Function(n) "linea " & n))
        Assert.True(Largo.Length > 100000)
        Assert.True(MFS.FileWriteData(Ruta, Largo))
        Assert.Equal(Largo, MFS.FileReadData(Ruta))
        ' Writing shorter text afterwards must replace the file completely, with nothing left over
        ' from the longer content.
        Assert.True(MFS.FileWriteData(Ruta, "corto"))
        Assert.Equal("corto", MFS.FileReadData(Ruta))

        ' SetFileName takes the new name with its extension, not a full path.
        MFS.SetFileName(Ruta, "renombrado.txt")
        Assert.True(File.Exists(Carpeta & "/renombrado.txt"))
        Assert.True(MFS.FileDelete(Carpeta & "\renombrado.txt"))
        Assert.False(File.Exists(Carpeta & "/renombrado.txt"))
        ' On a file that is gone, delete returns False and read returns Nothing.
        Assert.False(MFS.FileDelete(Carpeta & "\renombrado.txt"))
        Assert.Null(MFS.FileReadData(Carpeta & "\renombrado.txt"))
    End Sub

    <Fact>
    Public Sub LasListasINILeenSeccionesYLineas()
        ' An INF file with two sections, [autorun] holding two lines and [Datos] holding one.
        Dim Ruta As String = Archivo("autorun.inf", "[autorun]" & vbCrLf & "open=juego.exe" & vbCrLf & "icon=juego.ico" & vbCrLf & "[Datos]" & vbCrLf & "nivel=3" & vbCrLf)
        ' FileINIReadListObjects lists section headers with their brackets. Only the first
        ' LinesCount entries are compared.
        Dim Secciones As MFS.MFSFileINIDataList = MFS.FileINIReadListObjects(Ruta)
        Assert.Equal(2, Secciones.LinesCount)
        Assert.Equal({"[autorun]", "[Datos]"}, Secciones.LineItem.Take(2))

        ' Without a section name, the lines of the first section are returned.
        Dim Lineas As MFS.MFSFileINIDataList = MFS.FileINIReadListData(Ruta)
        Assert.Equal(2, Lineas.LinesCount)
        Assert.Equal({"open=juego.exe", "icon=juego.ico"}, Lineas.LineItem.Take(2))
        ' "datos" finds [Datos], so section names are matched ignoring case.
        Lineas = MFS.FileINIReadListData(Ruta, "datos")
        Assert.Equal(1, Lineas.LinesCount)
        Assert.Equal("nivel=3", Lineas.LineItem(0))

        ' A missing section and a missing file both give an empty list rather than an error.
        Assert.Equal(0, MFS.FileINIReadListData(Ruta, "falta").LinesCount)
        Assert.Equal(0, MFS.FileINIReadListObjects(Carpeta & "\falta.ini").LinesCount)
    End Sub

    <Fact>
    Public Sub LasHojasDeDatosDeCadaVersionSeLeenIgual()
        ' Each inner array is one column: the header, then its values. The Nothing cell checks
        ' that an empty value comes back as Nothing.
        Dim Datos As String()() = {New String() {"Nombre", "Ana", "Luis"}, New String() {"Puntos", "120", Nothing}}
        Dim Uno As String = Carpeta & "\uno.dat"
        Dim Dos As String = Carpeta & "\dos.dat"
        Dim Tres As String = Carpeta & "\tres.dat"
        ' The same sheet is written in each of the three file versions, and each is read back by
        ' its own reader.
        Assert.True(MFS.FileWriteDataSheets(Uno, Hoja(Datos)))
        Assert.True(MFS.FileWriteDataSheets2(Dos, Hoja(Datos)))
        Assert.True(MFS.FileWriteDataSheets3(Tres, Hoja(Datos)))

        Assert.Equal(Datos, Columnas(MFS.FileReadDataSheets(Uno)))
        Assert.Equal(Datos, Columnas(MFS.FileReadDataSheets2(Dos)))
        Assert.Equal(Datos, Columnas(MFS.FileReadDataSheets3(Tres)))

        ' Each FileReadIsDataSheets* check accepts only a file in its own version. A file of
        ' another version gives False.
        Assert.True(MFS.FileReadIsDataSheets(Uno))
        Assert.False(MFS.FileReadIsDataSheets(Dos))
        Assert.True(MFS.FileReadIsDataSheets2(Dos))
        Assert.False(MFS.FileReadIsDataSheets2(Tres))
        Assert.True(MFS.FileReadIsDataSheets3(Tres))
        Assert.False(MFS.FileReadIsDataSheets3(Uno))
    End Sub

    <Fact>
    Public Sub UnaHojaDeUnaColumnaSeLeeIgual()
        ' A sheet with a single column and a single value is the smallest non-empty case.
        Dim Datos As String()() = {New String() {"Nombre", "Ana"}}
        MFS.FileWriteDataSheets(Carpeta & "\uno.dat", Hoja(Datos))
        MFS.FileWriteDataSheets2(Carpeta & "\dos.dat", Hoja(Datos))
        MFS.FileWriteDataSheets3(Carpeta & "\tres.dat", Hoja(Datos))
        Assert.Equal(Datos, Columnas(MFS.FileReadDataSheets(Carpeta & "\uno.dat")))
        Assert.Equal(Datos, Columnas(MFS.FileReadDataSheets2(Carpeta & "\dos.dat")))
        Assert.Equal(Datos, Columnas(MFS.FileReadDataSheets3(Carpeta & "\tres.dat")))
    End Sub

    <Fact>
    Public Sub UnArchivoQueNoEsHojaSeLeeVacio()
        ' The text resembles the format's marker but is not a sheet. For non-sheet, missing and
        ' too-short files alike, the readers return a sheet whose first cell is Nothing.
        Dim Texto As String = Archivo("texto.txt", "MFSFileDataSheets no es")
        Assert.False(MFS.FileReadIsDataSheets(Texto))
        Assert.Null(MFS.FileReadDataSheets(Texto).Column(0).Item(0))
        Assert.Null(MFS.FileReadDataSheets2(Carpeta & "\falta.dat").Column(0).Item(0))
        Assert.Null(MFS.FileReadDataSheets3(Archivo("corto.dat", "MFS")).Column(0).Item(0))
    End Sub

    <Fact>
    Public Sub UnArchivoCifradoDevuelveElOriginal()
        ' The content mixes CRLF, a NUL and high character codes, so every character must survive
        ' encryption and decryption.
        Dim Contenido As String = "Puntuación: 1200" & vbCrLf & Chr(0) & Chr(200) & Chr(255) & " fin"
        Dim Original As String = Archivo("partida.sav")
        MFS.FileWriteData(Original, Contenido)

        ' The encrypted copy is written next to the original under the same name with the
        ' extension .cdp, and its path is returned.
        Dim Cifrado As String = MFS.FileWriteEncriptedData(Original, "clave")
        Assert.Equal(Carpeta & "\partida.cdp", Cifrado)
        Assert.True(MFS.FileReadIsEncripted(Cifrado))
        ' The plain text must not appear anywhere in the encrypted file.
        Assert.DoesNotContain("Puntuaci", File.ReadAllText(Cifrado))

        ' Decryption writes to a free name beside the original. partida.sav exists, so the result
        ' is partida1.sav.
        Dim Descifrado As String = MFS.FileReadEncriptedData(Cifrado, "clave")
        Assert.Equal(Carpeta & "\partida1.sav", Descifrado)
        Assert.Equal(Contenido, MFS.FileReadData(Descifrado))

        Assert.False(MFS.FileReadIsEncripted(Original))
        ' The .cdp extension alone is not enough; the file's content must also match.
        Assert.False(MFS.FileReadIsEncripted(Archivo("otro.cdp", "no cifrado")))
    End Sub

    <Fact>
    Public Sub LosProgramasSeEjecutan()
        ' /bin/true exits with no error. An empty path or a missing program gives False from both
        ' calls.
        Assert.True(MFS.FileExecute("/bin/true"))
        Assert.True(MFS.FileShellRunFile("/bin/true"))
        Assert.False(MFS.FileShellRunFile(""))
        Assert.False(MFS.FileExecute(Carpeta & "\falta.exe"))
        Assert.False(MFS.FileShellRunFile(Carpeta & "\falta.exe"))
    End Sub

    <Fact>
    Public Sub ElTipoDeDiscoSaleDelDisco()
        ' The root is reported as fixed, and an unknown letter is false for every drive type. The
        ' expected free letter is "Z:".
        Assert.True(MFS.DriveIsFixedDrive("/"))
        Assert.False(MFS.DriveIsRAMDrive("/"))
        Assert.False(MFS.DriveIsCDROMDrive("/"))
        Assert.False(MFS.DriveIsFixedDrive("Q:"))
        Assert.False(MFS.DriveIsRAMDrive("Q:"))
        Assert.False(MFS.DriveIsCDROMDrive("Q:"))
        Assert.Equal("Z:", MFS.FreeDriveLetter())
    End Sub

    <Fact>
    Public Sub LosComandosSeEscribenEnUnLoteTemporal()
        Dim Temporal As String = Path.GetTempPath()
        ' Batch files already in temp are recorded first, so only the ones these calls create are
        ' read and then deleted.
        Dim Antes As String() = Directory.GetFiles(Temporal, "TemporalFile*.bat")
        ' Six calls produce three batches. The empty command, the two-letter drive "XY" and the
        ' letter "1" write none. Each batch is "@echo off", a newline and one command.
        Assert.True(MFS.FileRunCommand(0, "dir"))
        Assert.False(MFS.FileRunCommand(0, ""))
        MFS.CreateVirtualDrive(0, Carpeta, "X")
        MFS.CreateVirtualDrive(0, Carpeta, "XY")
        MFS.DeleteVirtualDrive(0, "X")
        MFS.DeleteVirtualDrive(0, "1")
        ' The contents are read before the files are deleted, because the assertions run after the
        ' cleanup.
        Dim Lotes As String() = Directory.GetFiles(Temporal, "TemporalFile*.bat").Except(Antes).Select(Function(f) File.ReadAllText(f)).ToArray()
        For Each Lote As String In Directory.GetFiles(Temporal, "TemporalFile*.bat").Except(Antes)
            File.Delete(Lote)
        Next
        Dim Cabecera As String = "@echo off" & vbNewLine
        Assert.Equal(3, Lotes.Length)
        Assert.Contains(Cabecera & "dir", Lotes)
        Assert.Contains(Cabecera & "SUBST X: """ & Carpeta & """", Lotes)
        Assert.Contains(Cabecera & "SUBST /D X:", Lotes)
    End Sub

    <Fact>
    Public Sub LosAtajosYLasAccionesDelShellLleganAlShell()
        MFS.CreateShortcut(Carpeta & "\Juego.lnk", "/usr/bin/juego", "Juego")
        Assert.Contains("shortcut " & Carpeta & "\Juego.lnk -> /usr/bin/juego", Salida.ToString())
        ' Enum.GetValues returns the actions in enum value order, and each prints one line. Only
        ' ControlPanelItem shows the argument passed.
        For Each Accion As MFS.MFSShellObject In [Enum].GetValues(GetType(MFS.MFSShellObject))
            MFS.EjecutarObjetoShell(Accion, "desk.cpl")
        Next
        ' Skip(1) drops the shortcut line written before the loop.
        Dim Lineas As String() = Salida.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries).Skip(1).ToArray()
        Assert.Equal({"shell CascadeWindows", "shell ControlPanelItem desk.cpl", "shell EjectPC", "shell Explore 17", "shell FileRun",
                      "shell FindComputer", "shell FindFiles", "shell Help", "shell MinimizeAll", "shell SetTime", "shell ShutdownWindows",
                      "shell Suspend", "shell TileHorizontally", "shell TileVertically", "shell TrayProperties", "shell UndoMinimizeALL",
                      "shell Windows"}, Lineas)
    End Sub

    <Fact>
    Public Sub LasHerramientasDeTextoCuentanBuscanYConvierten()
        ' Each character becomes two upper-case hex digits, as CharByHex("41") giving "A" shows,
        ' and HexTextToText reverses the conversion.
        Assert.Equal("416E64726F696465", MFS.TextToHexText("Androide"))
        Assert.Equal("Androide", MFS.HexTextToText("416E64726F696465"))
        Assert.Equal("A", MFS.CharByHex("41"))
        Assert.Equal("0A", MFS.HexByChar(vbLf))
        ' Every space is removed, not only repeated ones.
        Assert.Equal("Androidesmalvados", MFS.StringDeleteSpaces("Androides mal vados"))
        ' The comparison is case-sensitive by default. Passing False makes "NAVE" match both
        ' words.
        Assert.Equal(3, MFS.WordsCount("la nave y la base y la red", "la"))
        Assert.Equal(2, MFS.WordsCount("Nave nave", "NAVE", False))
        Assert.Equal(0, MFS.WordsCount("Nave nave", "NAVE"))
        Assert.True(MFS.WordExist("la nave", "nave"))
        Assert.False(MFS.WordExist("la nave", "bala"))
        Assert.Equal("evan", MFS.WordReverse("nave"))
        ' Only the word is removed, so the spaces on either side remain and leave two spaces.
        Assert.Equal("la  y la bala", MFS.WordsDelete("la nave y la bala", "nave"))
        ' ToRight returns the text up to and including the separator, and ToLeft returns from the
        ' separator to the end. False leaves the separator out.
        Assert.Equal("clave=", MFS.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToRight))
        Assert.Equal("clave", MFS.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToRight, False))
        Assert.Equal("=valor", MFS.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToLeft))
        Assert.Equal("valor", MFS.ToPositionWord("clave=valor", "=", MFS.MFSStringsDirection.ToLeft, False))
        ' "dos" finds "DOS", so the separator is matched ignoring case, but the result keeps the
        ' original case.
        Assert.Equal("uno DOS", MFS.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToRight))
        Assert.Equal("uno ", MFS.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToRight, False))
        Assert.Equal("DOS tres", MFS.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToLeft))
        Assert.Equal(" tres", MFS.ToPositionWord("uno DOS tres", "dos", MFS.MFSStringsDirection.ToLeft, False))
    End Sub

    <Fact>
    Public Sub LasHerramientasDeTextoAguantanLoVacio()
        ' Empty or Nothing input gives Nothing instead of an error.
        Assert.Null(MFS.TextToHexText(""))
        Assert.Null(MFS.HexTextToText(Nothing))
        ' The call runs on a task with a 5-second wait, so a call that never returns fails the
        ' test instead of blocking the run.
        Dim Impar As Task(Of String) = Task.Run(Function() MFS.HexTextToText("414"))
        Assert.True(Impar.Wait(5000))
        ' The odd-length "414" is read as "41", which gives "A", and then "4". CharByHex("4")
        ' gives "00", as checked next, so the result is "A00".
        Assert.Equal("A00", Impar.Result)
        Assert.Equal("00", MFS.CharByHex("4"))
        Assert.Null(MFS.HexByChar(""))
        Assert.Equal(1, MFS.WordsCount("", ""))
        Assert.Equal(0, MFS.WordsCount("nave", Nothing))
        ' A separator that does not occur gives an empty string.
        Assert.Equal("", MFS.ToPositionWord("nave", "=", MFS.MFSStringsDirection.ToRight))
    End Sub

    <Fact>
    Public Sub LosBytesSePasanALaUnidadMayor()
        ' 3145728 = 3 × 1024 × 1024, which is 3072 KB and 3 MB. Each total is a string, and the
        ' gigabyte total is 0 because it is below one.
        Dim Unidades As MFS.MFSDataSizeBytes = MFS.BytesToShortUnit("3145728")
        Assert.Equal("3145728", Unidades.TotalBytes)
        Assert.Equal("3072", Unidades.TotalKiloBytes)
        Assert.Equal("3", Unidades.TotalMegaBytes)
        ' CStr is used so the expected text follows the current culture's number format.
        Assert.Equal(CStr(0.0), Unidades.TotalGigaBytes)
        ' The string uses the largest unit that is at least 1: 512 stays in bytes, 1536 / 1024 =
        ' 1.5 KiloBytes, and 2147483648 / 1024³ = 2 GigaBytes.
        Assert.Equal("512 bytes", MFS.BytesToShortUnitString("512"))
        Assert.Equal(CStr(1.5) & " KiloBytes", MFS.BytesToShortUnitString("1536"))
        Assert.Equal("3 MegaBytes", MFS.BytesToShortUnitString("3145728"))
        Assert.Equal("2 GigaBytes", MFS.BytesToShortUnitString("2147483648"))
    End Sub

End Class
