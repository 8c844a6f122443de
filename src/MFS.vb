Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Threading.Thread
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem

''' <summary> 
''' Modulo de Sistema de Archivos Mejorado
''' </summary>
Module MFS

#Region " Constantes "
    Public Const FO_DELETE As Integer = 3
    Public Const FOF_ALLOWUNDO As Integer = &H40

#End Region

#Region " Objetos "

    Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer

    ''' <summary> 
    ''' Contiene los métodos básicos para trabajar con el Sistema de Archivos. 
    ''' </summary>
    Public FSO As New Scripting.FileSystemObject

#End Region

    ''' <summary> 
    ''' Tipos de Acciones Sobre el Objeto Shell. 
    ''' </summary>
    Public Enum MFSShellObject
        MFSSOCascadeWindows
        MFSSOControlPanelItem
        MFSSOEjectPC
        MFSSOExplore
        MFSSOFileRun
        MFSSOFindComputer
        MFSSOFindFiles
        MFSSOHelp
        MFSSOMinimizeAll
        MFSSOSetTime
        MFSSOShutdownWindows
        MFSSOSuspend
        MFSSOTileHorizontally
        MFSSOTileVertically
        MFSSOTrayProperties
        MFSSOUndoMinimizeALL
        MFSSOWindows
    End Enum

    ''' <summary> 
    ''' Carpetas Especiales del Objeto Shell. 
    ''' </summary>
    Public Enum ShellSpecialFolderConstants
        ssfDESKTOP = 0
        ssfPROGRAMS = 2
        ssfCONTROLS = 3
        ssfPRINTERS = 4
        ssfPERSONAL = 5
        ssfFAVORITES = 6
        ssfSTARTUP = 7
        ssfRECENT = 8
        ssfSENDTO = 9
        ssfBITBUCKET = 10
        ssfSTARTMENU = 11
        ssfDESKTOPDIRECTORY = 16
        ssfDRIVES = 17
        ssfNETWORK = 18
        ssfNETHOOD = 19
        ssfFONTS = 20
        ssfTEMPLATES = 21
        ssfCOMMONSTARTMENU = 22
        ssfCOMMONPROGRAMS = 23
        ssfCOMMONSTARTUP = 24
        ssfCOMMONDESKTOPDIR = 25
        ssfAPPDATA = 26
        ssfPRINTHOOD = 27
        ssfLOCALAPPDATA = 28
        ssfALTSTARTUP = 29
        ssfCOMMONALTSTARTUP = 30
        ssfCOMMONFAVORITES = 31
        ssfINTERNETCACHE = 32
        ssfCOOKIES = 33
        ssfHISTORY = 34
        ssfCOMMONAPPDATA = 35
        ssfWINDOWS = 36
        ssfSYSTEM = 37
        ssfPROGRAMFILES = 38
        ssfMYPICTURES = 39
        ssfPROFILE = 40
    End Enum

    ''' <summary>
    ''' Convierte un numero de bytes a una unidad menor, ejemplo megabytes, kilobytes etc.
    ''' </summary>
    ''' <param name="NumBytes">Numero de Bytes a Convertir en su Unidad Menor</param>
    ''' <returns>Tamaño de Byte Reducido de Unidad, Si hay Exito</returns>
    Public Function BytesToShortUnit(ByVal NumBytes As String) As MFSDataSizeBytes

        On Error Resume Next

        BytesToShortUnit.TotalGigaBytes = 0
        BytesToShortUnit.TotalMegaBytes = 0
        BytesToShortUnit.TotalKiloBytes = 0
        BytesToShortUnit.TotalBytes = 0

        Dim ProcessVar As Double

        ProcessVar = CType(NumBytes, Double) / 1024.0 / 1024.0 / 1024.0
        ProcessVar = FormatCurrency(ProcessVar, 2)
        BytesToShortUnit.TotalGigaBytes = ProcessVar

        ProcessVar = CType(NumBytes, Double) / 1024.0 / 1024.0

        ProcessVar = FormatCurrency(ProcessVar, 2)
        BytesToShortUnit.TotalMegaBytes = ProcessVar

        ProcessVar = CType(NumBytes, Double) / 1024.0
        ProcessVar = FormatCurrency(ProcessVar, 2)
        BytesToShortUnit.TotalKiloBytes = ProcessVar

        BytesToShortUnit.TotalBytes = NumBytes

    End Function

    ''' <summary>
    ''' Convierte un numero de bytes a una unidad menor, ejemplo megabytes, kilobytes etc.
    ''' </summary>
    ''' <param name="NumBytes">Numero de Bytes a Convertir en su Unidad Menor</param>
    ''' <returns>Tamaño de Byte Reducido de Unidad, Si hay Exito</returns>
    Public Function BytesToShortUnitString(ByVal NumBytes As String) As String

        On Error Resume Next

        If CType(NumBytes, Double) >= 1024.0 Then

            If CType(NumBytes, Double) >= (1024.0 * 1024.0) Then

                If CType(NumBytes, Double) >= (1024.0 * 1024.0 * 1024.0) Then

                    Dim ProcessVar As Double

                    ProcessVar = CType(NumBytes, Double) / 1024.0 / 1024.0 / 1024.0
                    ProcessVar = FormatCurrency(ProcessVar, 2)

                    Return ProcessVar & " GigaBytes"

                Else

                    Dim ProcessVar As Double

                    ProcessVar = CType(NumBytes, Double) / 1024.0 / 1024.0
                    ProcessVar = FormatCurrency(ProcessVar, 2)

                    Return ProcessVar & " MegaBytes"

                End If

            Else

                Dim ProcessVar As Double

                ProcessVar = CType(NumBytes, Double) / 1024.0
                ProcessVar = FormatCurrency(ProcessVar, 2)

                Return ProcessVar & " KiloBytes"

            End If

        Else

            Return NumBytes & " bytes"

        End If

    End Function

    ''' <summary>
    ''' Estructura Para Almacenar Tamaños de Uidades de Bytes.
    ''' </summary>
    Public Structure MFSDataSizeBytes

        Dim TotalBytes As String
        Dim TotalKiloBytes As String
        Dim TotalMegaBytes As String
        Dim TotalGigaBytes As String

    End Structure

    ''' <summary>
    ''' Comprueba si un Disco es un Disco Físico
    ''' </summary>
    ''' <param name="DrivePath">Disco a Comprobar</param>
    ''' <returns>Verdadero si es un Disco Físico, Falso si no lo Es o si Hay Error</returns>
    Public Function DriveIsFixedDrive(ByVal DrivePath As String) As Boolean

        On Error Resume Next

        DriveIsFixedDrive = False

        Dim FSO As New Scripting.FileSystemObject
        Dim FSODrive As Scripting.Drive
        FSODrive = FSO.GetDrive(DrivePath)

        If Err.Number <> 0 Then
            Exit Function
        End If

        If FSODrive.DriveType = Scripting.DriveTypeConst.Fixed Then

            DriveIsFixedDrive = True

        End If

    End Function

    ''' <summary>
    ''' Comprueba si un Disco es un Disco Ram
    ''' </summary>
    ''' <param name="DrivePath">Disco a Comprobar</param>
    ''' <returns>Verdadero si es un Disco Ram, Falso si no lo Es o si Hay Error</returns>
    Public Function DriveIsRAMDrive(ByVal DrivePath As String) As Boolean

        On Error Resume Next

        DriveIsRAMDrive = False

        Dim FSO As New Scripting.FileSystemObject
        Dim FSODrive As Scripting.Drive
        FSODrive = FSO.GetDrive(DrivePath)

        If Err.Number <> 0 Then
            Exit Function
        End If

        If FSODrive.DriveType = Scripting.DriveTypeConst.RamDisk Then

            DriveIsRAMDrive = True

        End If

    End Function

    ''' <summary>
    ''' Comprueba si Un Disco es una Unidad de CD-ROM
    ''' </summary>
    ''' <param name="DrivePath">Disco a Comprobar</param>
    ''' <returns>Devuelve Verdadero o Falso Dependiendo del Resultado</returns>
    Public Function DriveIsCDROMDrive(ByVal DrivePath As String) As Boolean

        On Error Resume Next

        DriveIsCDROMDrive = False

        Dim FSO As New Scripting.FileSystemObject
        Dim FSODrive As Scripting.Drive
        FSODrive = FSO.GetDrive(DrivePath)

        If Err.Number <> 0 Then
            Exit Function
        End If

        If FSODrive.DriveType = Scripting.DriveTypeConst.CDRom Then

            DriveIsCDROMDrive = True

        End If

    End Function

    ''' <summary> 
    ''' Ejecutar Acciones Sobre el Objeto Shell. 
    ''' </summary> 
    Public Sub EjecutarObjetoShell(ByVal TipoObjeto As MFSShellObject, _
                                  Optional ByVal NombrePanelCPL As String = Nothing)

        Dim objetoShell As New Shell32.Shell()

        Select Case TipoObjeto

            Case MFSShellObject.MFSSOCascadeWindows 'Apila Ventanas 
                objetoShell.CascadeWindows()

            Case MFSShellObject.MFSSOControlPanelItem 'Aplica un Panel al Panel de Control
                objetoShell.ControlPanelItem(NombrePanelCPL)

            Case MFSShellObject.MFSSOEjectPC 'Expulsa la Unidad
                objetoShell.EjectPC()

            Case MFSShellObject.MFSSOExplore 'Explora una Localización 
                objetoShell.Explore(ShellSpecialFolderConstants.ssfDRIVES)

            Case MFSShellObject.MFSSOFileRun 'Dispara el Diálogo Ejecutar 
                objetoShell.FileRun()

            Case MFSShellObject.MFSSOFindComputer 'Dispara el Diálogo de Buscar Equipos 
                objetoShell.FindComputer()

            Case MFSShellObject.MFSSOFindFiles 'Dispara el Buscador de Archivos 
                objetoShell.FindFiles()

            Case MFSShellObject.MFSSOHelp 'Dispara la Ayuda de WIndows 
                objetoShell.Help()

            Case MFSShellObject.MFSSOMinimizeAll 'Minimiza Todo 
                objetoShell.MinimizeAll()

            Case MFSShellObject.MFSSOSetTime 'Dispara el Panel de Configurar Fecha y Hora 
                objetoShell.SetTime()

            Case MFSShellObject.MFSSOShutdownWindows 'Dispara el Diálogo Salir de Windows 
                objetoShell.ShutdownWindows()

            Case MFSShellObject.MFSSOSuspend 'Suspende la PC 
                objetoShell.Suspend()

            Case MFSShellObject.MFSSOTileHorizontally 'Apila Horizontalmente 
                objetoShell.TileHorizontally()

            Case MFSShellObject.MFSSOTileVertically 'Apile Verticalmente 
                objetoShell.TileVertically()

            Case MFSShellObject.MFSSOTrayProperties 'Dispara el Diálogo de Configuración de la Barra del Sistema 
                objetoShell.TrayProperties()

            Case MFSShellObject.MFSSOUndoMinimizeALL 'Restaura Todas las Ventanas 
                objetoShell.UndoMinimizeALL()

            Case MFSShellObject.MFSSOWindows
                objetoShell.Windows()

        End Select

    End Sub

    ''' <summary>
    ''' 'Convertir de Texto Normal a Texto Hexadecimal
    ''' </summary>
    ''' <param name="TextStrings">Cadena de Texto Original a Convertir</param>
    ''' <returns>Una cadena con la conversión de Texto Original a Hexadecimal</returns>
    Public Function TextToHexText(ByVal TextStrings As String) As String

        If TextStrings = Nothing Then
            Exit Function
        End If

        Dim TempStringChar As String = Nothing
        Dim AuxStrings As String

        Do While TextStrings <> Nothing
            TempStringChar = Left(TextStrings, 1)
            AuxStrings = AuxStrings & HexByChar(TempStringChar)
            TextStrings = Right(TextStrings, Len(TextStrings) - 1)
        Loop

        TextToHexText = AuxStrings

    End Function

    ''' <summary>
    ''' 'Convertir de Texto Hexadecimal a Texto Normal
    ''' </summary>
    ''' <param name="HexStrings">Cadena de Texto a Convertir a Normal</param>
    ''' <returns>Una Cadena Con El Texto Convertido Normal</returns>
    Public Function HexTextToText(ByVal HexStrings As String) As String

        If HexStrings = Nothing Then
            Exit Function
        End If

        On Error Resume Next

        Dim HexaString As String
        Dim AuxHex As String = Nothing

        Do While HexStrings <> Nothing
            HexaString = Left(HexStrings, 2)
            AuxHex = AuxHex & CharByHex(HexaString)
            HexStrings = Mid(HexStrings, 3)
        Loop

        Return AuxHex

    End Function

    ''' <summary> 
    ''' 'Retorna el Caracter solicitado por su valor hexa 
    ''' </summary> 
    ''' <param name="HexStrings">Valor em Hexadecimal del Caracter</param> 
    Public Function CharByHex(ByVal HexStrings As String) As String

        If HexStrings = Nothing Then
            Exit Function
        End If

        On Error Resume Next
        Dim I As Integer

        If Len(HexStrings) <> 2 Then
            Return "00"
        Else
            For I = 0 To 255
                If HexByChar(Chr(I)) = HexStrings Then
                    CharByHex = Chr(I)
                    Exit For
                End If
            Next
            HexStrings = "00"
        End If

    End Function

    ''' <summary> 
    ''' 'Retorna el Valor Hexadecimal del Caracter Ingresado 
    ''' </summary> 
    ''' <param name="CharString">Caracter a Obtener su Valor en Hexadecimal</param>
    ''' <returns> 
    ''' Devuelve una Cadena con el Valor Hexadecimal del Caracter Dado 
    ''' </returns>
    Public Function HexByChar(ByVal CharString As String) As String

        If CharString = Nothing Then
            Return Nothing
        End If

        On Error Resume Next

        If Len(CharString) > 1 Then
            CharString = Left(CharString, 1)
        End If

        HexByChar = Hex(Asc(CharString))

        If HexByChar = Nothing Then
            HexByChar = 0
        End If

        If Len(HexByChar) < 2 Then
            HexByChar = "0" & HexByChar
        End If

    End Function

    ''' <summary>
    ''' 'Elimina espacios vacíos de una cadena
    ''' </summary>
    ''' <returns>Devuelve una Cadena Sin espacios, si Funciona</returns>
    Public Function StringDeleteSpaces(ByVal TextString As String) As String

        On Error Resume Next

        StringDeleteSpaces = Replace(TextString, " ", Nothing)

    End Function

    ''' <summary>Cuenta las palabras dentro de una cadena, un espacio contiene una palabra. 
    ''' Se puede comprobar si una cadena contiene palabras o letras
    ''' </summary>
    ''' <param name="TextString">Texto Original</param>
    ''' <param name="WordString">Palabra a Buscar</param>
    ''' <param name="EqualWord">Tipo de Comparación, a False No Diferencia Mayúsculas de Minúsculas</param>
    ''' <returns> Devulve 0 en caso de error; Y Verdadero 1 o Falso 0 si Ambas cadenas son Iguales; Y Un Número Mayor a 0 con la Cantidad de Veces Que Coinciden ambas cadenas</returns>
    Public Function WordsCount(ByVal TextString As String, _
                               Optional ByVal WordString As String = Nothing, _
                               Optional ByVal EqualWord As Boolean = True) As Long

        On Error Resume Next

        WordsCount = 0

        If TextString = WordString Then
            Return 1
        End If

        If TextString = Nothing Then
            Exit Function
        End If

        If WordString = Nothing Then
            Exit Function
        End If

        If EqualWord = True Then

            If Len(TextString) = Len(Replace(TextString, WordString, Nothing)) Then
                Exit Function
            End If

            WordsCount = (Len(TextString) - _
                        Len(Replace(TextString, WordString, Nothing))) \ Len(WordString)

        Else

            TextString = LCase(TextString)
            WordString = LCase(WordString)

            If Len(TextString) = Len(Replace(TextString, WordString, Nothing)) Then
                Exit Function
            End If

            WordsCount = (Len(TextString) - _
                        Len(Replace(TextString, WordString, Nothing))) \ Len(WordString)

        End If

    End Function

    ''' <summary>
    ''' Determina si Una Palabra Está Contenida en Una Cadena
    ''' </summary>
    ''' <param name="TextString">Palabra dentro de una Cadena</param>
    ''' <param name="WordString">Palabra a Buscar</param>
    ''' <returns>Verdadero si Existe, Falso si No Existe</returns>
    Public Function WordExist(ByVal TextString As String, _
                              ByVal WordString As String) As Boolean

        WordExist = False

        If WordsCount(TextString, WordString) > 0 Then
            WordExist = True
        End If

    End Function

    ''' <summary>
    ''' Retornar una Cadena en Forma Inversa
    ''' </summary>
    ''' <param name="WordString">Cadena a Invertir</param>
    ''' <returns>La Cadena Original Invertida</returns>
    Public Function WordReverse(ByVal WordString As String) As String

        Return StrReverse(WordString)

    End Function

    ''' <summary>
    ''' Eliminar Palabras de Una Cadena
    ''' </summary>
    ''' <param name="TextString">Cadena de Texto Original</param>
    ''' <param name="WordToDelete">Palabra a Eliminar</param>
    ''' <returns>La Cadena Origina Menos la Palabra</returns>
    Public Function WordsDelete(ByVal TextString As String, _
                                ByVal WordToDelete As String) As String

        Return Replace(TextString, WordToDelete, Nothing)

    End Function

    ''' <summary>
    ''' Retornar una Cadena Dentro del Texto Original Hasta Encontrar una Palabra.
    ''' </summary>
    ''' <param name="TextStrings">Cadena de Texto Original</param>
    ''' <param name="WordStrings">Palabra a Introducir en la Cadena de Texto</param>
    ''' <param name="Direction">Tipo de Dirección, Puede Ser a la Izquierda o a la Derecha</param>
    ''' <param name="IncludedWord">Incluye la Palabra a Buscar, Si es False No la Incluye</param>
    ''' <returns>Devuelve una Cadena de Texto con el Resultado si Exito, Nada si Error o No Hay Palabra</returns>
    Public Function ToPositionWord(ByVal TextStrings As String, _
                             ByVal WordStrings As String, _
                             ByVal Direction As MFSStringsDirection, _
                             Optional ByVal IncludedWord As Boolean = True) As String

        On Error Resume Next

        If Direction = MFSStringsDirection.ToRight Then

            Dim PositionWord As Long
            PositionWord = InStr(1, TextStrings, WordStrings, CompareMethod.Text)
            If PositionWord > 0 Then PositionWord = PositionWord + Len(WordStrings) - 1

            If IncludedWord = False Then
                PositionWord = PositionWord - Len(WordStrings)
                Return Left(TextStrings, PositionWord)
            Else
                Return Left(TextStrings, PositionWord)
            End If

        ElseIf Direction = MFSStringsDirection.ToLeft Then

            TextStrings = StrReverse(TextStrings)
            WordStrings = StrReverse(WordStrings)

            Dim PositionWord As Long
            PositionWord = InStr(1, TextStrings, WordStrings, CompareMethod.Text)
            If PositionWord > 0 Then PositionWord = PositionWord + Len(WordStrings) - 1

            If IncludedWord = False Then
                PositionWord = PositionWord - Len(WordStrings)
                Return StrReverse(Left(TextStrings, PositionWord))
            Else
                Return StrReverse(Left(TextStrings, PositionWord))
            End If

        End If

    End Function

    ''' <summary>
    ''' Determina los Tipos de Directorio Para Aplicarle a la Función SpecialDirectory
    ''' </summary>
    Public Enum MFSSpecialDirectory
        AllUserDesktop
        AllUserStartMenu
        AllUserStartMenuPrograms
        AllUserStartupMenu
        UserDesktop
        UserDataOfProgram
        UserPrinters
        UserMasks
        UserFonts
        UserLAN
        UserFavorites
        UserStartMenu
        UserRecent
        UserStartupMenu = 14
        Desktop
        UserMyDocs
        UserStartMenuPrograms
        WindowsDirectory
        System32Directory
        UserTemp
        RootDrivePath
        ProgramFiles
        UserMyPictures
        UserMyVideos
        UserMyMusic
        UserSendTo
    End Enum

    ''' <summary>
    ''' Retorna la Dirección de un Directorio Especial
    ''' </summary>
    ''' <param name="TypeDirectory">Tipo de Directorio</param>
    ''' <returns>Una Cadena con la Dirección del Directorio</returns>
    Function SpecialDirectory(Optional ByVal TypeDirectory As MFSSpecialDirectory = MFSSpecialDirectory.UserDesktop) As String

        On Error Resume Next

        Dim objfso = CreateObject("Scripting.FileSystemObject")
        Dim objshell = CreateObject("WScript.Shell")
        Dim ResDir As String

        Select Case TypeDirectory

            Case MFSSpecialDirectory.WindowsDirectory
                ResDir = objfso.GetSpecialFolder(Scripting.SpecialFolderConst.WindowsFolder).Path

            Case MFSSpecialDirectory.System32Directory
                ResDir = objfso.GetSpecialFolder(Scripting.SpecialFolderConst.SystemFolder).Path

            Case MFSSpecialDirectory.UserTemp
                ResDir = objfso.GetSpecialFolder(Scripting.SpecialFolderConst.TemporaryFolder).Path

            Case MFSSpecialDirectory.RootDrivePath
                ResDir = Left(objfso.GetSpecialFolder(Scripting.SpecialFolderConst.WindowsFolder).Path, 3)

            Case MFSSpecialDirectory.ProgramFiles
                ResDir = Environment.GetEnvironmentVariable("ProgramFiles")

            Case MFSSpecialDirectory.UserRecent
                ResDir = Regedit.ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\Recent")

            Case MFSSpecialDirectory.UserFavorites
                ResDir = Regedit.ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\Favorites")

            Case MFSSpecialDirectory.UserMyPictures
                ResDir = Regedit.ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\My Pictures")

            Case MFSSpecialDirectory.UserMyVideos
                ResDir = Regedit.ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\My Video")

            Case MFSSpecialDirectory.UserMyMusic
                ResDir = Regedit.ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\My Music")

            Case MFSSpecialDirectory.UserSendTo
                ResDir = Regedit.ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\SendTo")

            Case Else
                'Main Special Folders
                ResDir = objshell.SpecialFolders(CType(TypeDirectory, Integer))

        End Select

        objfso = Nothing
        objshell = Nothing

        Return ResDir

    End Function

    ''' <summary>
    ''' Generar Rutas Libres Para Archivos.
    ''' </summary>
    ''' <param name="InFolder">Directorio a Usar para Generar la Ruta</param>
    ''' <param name="FileExtension">Extensión del Archivo</param>
    ''' <param name="FileName">Nombre del Archivo</param>
    ''' <returns>
    ''' Retornar de acuerdo a un Directorio Dado, una Ruta Libre de Archivo
    ''' </returns>
    Public Function FreeFilePath(ByVal InFolder As String, _
                                 Optional ByVal FileExtension As String = "Tmp", _
                                Optional ByVal FileName As String = "TemporalFile") As String

        On Error Resume Next

        Dim NewPath As String
        Dim i As Long = 0

        If Right(InFolder, 1) = "\" Then

            NewPath = InFolder & FileName & "." & FileExtension

        Else

            NewPath = InFolder & "\" & FileName & "." & FileExtension

        End If

        Do While FSO.FileExists(NewPath)

            i = i + 1

            If Right(InFolder, 1) = "\" Then

                NewPath = InFolder & FileName & i & "." & FileExtension

            Else

                NewPath = InFolder & "\" & FileName & i & "." & FileExtension

            End If

        Loop

        FreeFilePath = NewPath

    End Function

    ''' <summary>
    ''' Generar Rutas Libres Para Directórios.
    ''' </summary>
    ''' <param name="InFolder">Directorio a Usar para Generar la Ruta</param>
    ''' <param name="FolderName">Nombre de la Ruta Libre</param>
    ''' <returns>
    ''' Retornar de acuerdo a un Directorio Dado, una Ruta Libre de Directorio
    ''' </returns>
    Public Function FreeFolderPath(ByVal InFolder As String, _
                                   Optional ByVal FolderName As String = "Tempo") As String

        On Error Resume Next

        Dim objfso As Object
        Dim objactionFolder As Object
        Dim NewPath As String
        Dim I As Long

        objfso = CreateObject("Scripting.FileSystemObject")
        objactionFolder = objfso.GetFolder(InFolder)

        If Err.Number <> 0 Then
            Return Nothing
        End If

        If Right(InFolder, 1) = "\" Then

            NewPath = InFolder & FolderName

        Else

            NewPath = InFolder & "\" & FolderName

        End If

        Do Until objfso.FolderExists(NewPath) = False

            I = I + 1

            If Right(InFolder, 1) = "\" Then

                NewPath = InFolder & FolderName & I

            Else

                NewPath = InFolder & "\" & FolderName & I

            End If

        Loop

        Return NewPath

    End Function

    Public Enum MFSStringsDirection
        ToLeft
        ToRight
    End Enum

#Region " API "

    ''' <summary> 
    ''' Contiene propiedades para mover archivos hacia la papelera de reiclaje. 
    ''' </summary> 
    Public Structure SHFILEOPSTRUCT
        Dim hWnd As Integer
        Dim wFunc As Integer
        Dim pFrom As String
        Dim pTo As String
        Dim fFlags As Integer
        Dim fAborted As Boolean
        Dim hNameMaps As Integer
        Dim sProgress As String
    End Structure

#End Region

    'Private Variables para FileRemove

    Private DirToDelete As String
    Private StringTempFiles As String

    'Attributes para archivos INI
    Public Structure MFSFileINIDataList
        Dim LineItem() As String
        Dim LinesCount As Integer
    End Structure

    Public Enum MFSFileSystemObjectType

        NothingType = 0
        DriveType = 1
        FolderType = 2
        FileType = 3

    End Enum

    ''' <summary>
    ''' Devuelve el Nombre de un Directorio
    ''' </summary>
    ''' <returns>Una Cadena de Texto con el Directorio Padre</returns>
    Public Function StringParentFolder(ByVal FileOrFolderPath As String) As String

        If FileOrFolderPath = Nothing Then

            Return FileOrFolderPath

        End If

        If Len(FileOrFolderPath) < 4 Then

            Return FileOrFolderPath

        End If

        Dim PosStr As String

        PosStr = ToPositionWord(FileOrFolderPath, "\", _
        MFSStringsDirection.ToLeft, True)

        Return Left(FileOrFolderPath, Len(FileOrFolderPath) - Len(PosStr))

    End Function

    ''' <summary>
    ''' Retorna el Directorio Padre de Otro Directorio
    ''' </summary>
    ''' <param name="FSOPath">Directorio Hijo</param>
    ''' <returns>Una Cadena de Texto Con la Ruta del Padre</returns>
    Public Function FSOParent(ByVal FSOPath As String) As String

        On Error Resume Next

        If Len(FSOPath) < 4 Then

            Return FSOPath

        End If

        Dim FSO As New Scripting.FileSystemObject
        Dim _Folder As Scripting.Folder
        Dim _File As Scripting.File

        If FSOType(FSOPath) = MFSFileSystemObjectType.FileType Then

            _File = FSO.GetFile(FSOPath)
            FSOParent = _File.ParentFolder.Path

            If _File.ParentFolder.Path = Nothing Then
                FSOParent = _File.Drive.Path
            End If

        ElseIf FSOType(FSOPath) = MFSFileSystemObjectType.FolderType Then

            _Folder = FSO.GetFolder(FSOPath)
            FSOParent = _Folder.ParentFolder.Path

            If _Folder.ParentFolder.Path = Nothing Then
                FSOParent = _Folder.Drive.Path
            End If

        End If

        FSO = Nothing
        _Folder = Nothing
        _File = Nothing

    End Function
    ''' <summary>
    ''' Determina el Tipo de Cadena de Texto.
    ''' </summary>
    ''' <param name="FSOPath">Cadena de Texto a Analizar</param>
    ''' <returns>
    ''' Una Enumeración:
    ''' <list type="bullet">
    ''' <item>NothingType</item>
    ''' <item>DriveType</item>
    ''' <item>FolderType</item>
    ''' <item>FileType</item>
    ''' </list>
    ''' </returns>
    Public Function FSOType(ByVal FSOPath As String) As MFSFileSystemObjectType

        On Error Resume Next

        If Len(FSOPath) < 4 And FSO.DriveExists(FSOPath) = True Then
            Return MFSFileSystemObjectType.DriveType
        ElseIf FSO.FileExists(FSOPath) = True Then
            Return MFSFileSystemObjectType.FileType
        ElseIf FSO.FolderExists(FSOPath) = True Then
            Return MFSFileSystemObjectType.FolderType
        Else
            Return MFSFileSystemObjectType.NothingType
        End If

    End Function

    ''' <summary>
    ''' Comprueba que Exista un Disco o No
    ''' </summary>
    ''' <param name="DrivePath">Disco a Comprobar</param>
    ''' <returns>Verdadero si Existe, Falso si No Existe</returns>
    Public Function DriveExist(ByVal DrivePath As String) As Boolean

        On Error Resume Next
        Dim FSO As New Scripting.FileSystemObject
        Return (FSO.DriveExists(DrivePath))

    End Function

    ''' <summary>
    ''' Devuelve la Primera Letra de Disco Libre Entre la A y la Z
    ''' </summary>
    ''' <returns>Una Letra de Unidad de Disco Libre</returns>
    Function FreeDriveLetter() As String

        On Error Resume Next

        Dim strDriveLetter As String = Nothing
        Dim I As Integer

        For I = 90 To 65 Step -1

            strDriveLetter = Chr(I) & ":"

            If DriveExist(strDriveLetter) = False Then

                Return strDriveLetter

            End If

        Next

        Return strDriveLetter

    End Function

    ''' <summary>
    ''' Utilizando la función SUBST del sistema Crea un Disco Virtual con una Letra de Disco Dada.
    ''' </summary>
    ''' <param name="hWnd">Manejador de la ventana del programa que Invoca</param>
    ''' <param name="FolderPath">Directorio a Simular como Disco</param>
    ''' <param name="DriveLeter">Letra de Disco a Asignar</param>
    Public Function CreateVirtualDrive(ByVal hWnd As Integer, _
                                       ByVal FolderPath As String, _
                                       ByVal DriveLeter As String) As Boolean

        On Error Resume Next

        If Not (DriveLeter Like "[A-Za-z]") OrElse InStr(FolderPath, """") > 0 OrElse _
           InStr(FolderPath, vbCr) > 0 OrElse InStr(FolderPath, vbLf) > 0 Then
            Exit Function
        End If

        FileRunCommand(hWnd, "SUBST " & DriveLeter & ": """ & Replace(FolderPath, "%", "%%") & """")

    End Function

    ''' <summary>
    ''' Utilizando la función SUBST del Sistema Borra un Disco Virtual con una Letra de Disco Dada
    ''' </summary>
    ''' <param name="hWnd">Manejador de la Ventana del Programa que Invoca</param>
    ''' <param name="DriveLeter">Letra de Disco Virtual a Borrar</param>
    Public Function DeleteVirtualDrive(ByVal hWnd As Integer, _
                                       ByVal DriveLeter As String) As Boolean

        On Error Resume Next

        If Not (DriveLeter Like "[A-Za-z]") Then
            Exit Function
        End If

        FileRunCommand(hWnd, "SUBST /D " & DriveLeter & ":")

    End Function

    ''' <summary>
    ''' Repara una Ruta que no tiene Contrabarra al Final
    ''' </summary>
    ''' <param name="FolderPath">Una Ruta de Directorio</param>
    ''' <returns>Una Cadena de Texto Con la Ruta Reparada</returns>
    Public Function RepairFolderPath(ByVal FolderPath As String) As String

        If Right(FolderPath, 1) = "\" Then

            Return FolderPath

        Else

            Return FolderPath & "\"

        End If

    End Function

#Region " Carpetas "

    ''' <summary>
    ''' Tipos de Carpetas Especiales del Sistema
    ''' </summary>
    Public Enum MFSSpecialFolder
        SystemFolder
        TempFolder
        WindowsFolder
    End Enum

    ''' <summary>
    ''' OLD - Retorna la Ruta de una Carpeta de Windows Específica
    ''' </summary>
    ''' <param name="SPFolder">Tipo de Carpeta</param>
    ''' <returns>Una Cadena con la Ruta Deseada</returns>
    Public Function SpecialFolder(ByVal SPFolder As MFSSpecialFolder) As String

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject
        Dim NewFolder As Scripting.Folder

        NewFolder = FSO.GetSpecialFolder(Scripting.SpecialFolderConst.SystemFolder)

        If Err.Number <> 0 Then
            Return Nothing
        End If

        Select Case SPFolder

            Case MFSSpecialFolder.SystemFolder

                NewFolder = FSO.GetSpecialFolder(Scripting.SpecialFolderConst.SystemFolder)

            Case MFSSpecialFolder.TempFolder

                NewFolder = FSO.GetSpecialFolder(Scripting.SpecialFolderConst.TemporaryFolder)

            Case MFSSpecialFolder.WindowsFolder

                NewFolder = FSO.GetSpecialFolder(Scripting.SpecialFolderConst.WindowsFolder)

        End Select

        If Err.Number <> 0 Then
            Return Nothing
        End If

        Return NewFolder.Path

    End Function

    ''' <summary>
    ''' Determina Si Una Carpeta Existe en El Sistema
    ''' </summary>
    ''' <param name="FolderPath">Ruta de Directorio</param>
    ''' <returns>Verdadero Si Existe; Falso Si No Existe</returns>
    Public Function FolderExist(ByVal FolderPath As String) As Boolean

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Return (FSO.FolderExists(FolderPath))

    End Function

    ''' <summary>
    ''' Devuelve el Nombre de Un Directorio
    ''' </summary>
    ''' <param name="FolderPath">Ruta del Directorio</param>
    ''' <returns>Una Cadena con el Nombre del Directorio</returns>
    Public Function FolderName(ByVal FolderPath As String) As String

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Dim objtempFolder As Scripting.Folder
        objtempFolder = FSO.GetFolder(FolderPath)
        FolderName = objtempFolder.Name

        objtempFolder = Nothing
        FSO.GetFolder(Nothing)

    End Function

    ''' <summary>
    ''' Establecer un nuevo nombre a un Directorio
    ''' </summary>
    ''' <param name="FolderPath">Ruta del Directorio</param>
    ''' <param name="NewName">Nuevo Nombre de Carpeta</param>
    Public Function SetFolderName(ByVal FolderPath As String, ByVal NewName As String) As String

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Dim objtempFolder As Scripting.Folder
        objtempFolder = FSO.GetFolder(FolderPath)
        objtempFolder.Name = NewName

        objtempFolder = Nothing
        FSO.GetFolder(Nothing)

    End Function

    ''' <summary>
    ''' Obtiene el Tamaño del Directorio en Bytes
    ''' </summary>
    ''' <param name="FolderPath">Ruta del Directorio</param>
    ''' <returns>Devuelve una Cadena con el Tamaño</returns>
    Public Function FolderSizeBytes(ByVal FolderPath As String) As String

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Dim objtempFolder As Scripting.Folder
        objtempFolder = FSO.GetFolder(FolderPath)

        FolderSizeBytes = objtempFolder.Size

        objtempFolder = Nothing
        FSO.GetFolder(Nothing)

    End Function

    ''' <summary>
    ''' Devuelve el Número de Archivos de un Directorio
    ''' </summary>
    ''' <param name="FolderPath">Ruta del Directorio</param>
    ''' <returns>Un Long con el Número de Archivos</returns>
    Public Function FolderFilesCount(ByVal FolderPath As String) As Long

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Dim objtempFolder As Scripting.Folder
        objtempFolder = FSO.GetFolder(FolderPath)
        FolderFilesCount = objtempFolder.Files.Count

        objtempFolder = Nothing
        FSO.GetFolder(Nothing)

    End Function

    ''' <summary>
    ''' Devuelve el Número de Sub-Directorios de un Directorio
    ''' </summary>
    ''' <param name="FolderPath">Ruta del Directorio</param>
    ''' <returns>Un Entero Largo con el Número</returns>
    Public Function FolderSubFoldersCount(ByVal FolderPath As String) As Long

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Dim objtempFolder As Scripting.Folder
        objtempFolder = FSO.GetFolder(FolderPath)
        FolderSubFoldersCount = objtempFolder.SubFolders.Count

        objtempFolder = Nothing
        FSO.GetFolder(Nothing)

    End Function

    ''' <summary>
    ''' Crea el Directorio Indicado.
    ''' </summary>
    ''' <param name="FolderPath">Directorio a Crear</param>
    ''' <returns>Verdadero si lo Creó, Falso si no lo Creó</returns>
    Public Function FolderCreate(ByVal FolderPath As String) As Boolean

        FolderCreate = False

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject
        Dim StrP As String = FolderPath

        Do Until FSO.FolderExists(StrP)

            If Len(StrP) < 4 Then

                Exit Do

            End If

            If FSO.FolderExists(StrP) = False Then

                FSO.CreateFolder(StrP)

                If Err.Number <> 0 Then

                    StrP = StringParentFolder(StrP)

                Else

                    FolderCreate = True
                    StrP = FolderPath

                End If

            Else

                Exit Do

            End If

        Loop
        FSO.CreateFolder(FolderPath)

    End Function

    ''' <summary>
    ''' Elimina el Directorio Indicado.
    ''' </summary>
    ''' <param name="FolderPath">Directorio a Borrar</param>
    ''' <returns>Verdadero si lo Eliminó, Falso si no Funcionó</returns>
    Public Function FolderDelete(ByVal FolderPath As String) As Boolean

        On Error Resume Next

        FolderDelete = False

        Dim FSO As New Scripting.FileSystemObject
        FSO.DeleteFolder(FolderPath, True)

        If Err.Number <> 0 Then
            Exit Function
        End If

        FolderDelete = True

    End Function

#End Region

    ''' <summary>
    ''' Ejecuta el Archivo y Espera Hasta que ha Cerrado para Terminar con su Ejecución en Memoria
    ''' </summary>
    ''' <param name="FilePath">Ruta del Programa o Script en Ejecución</param>
    ''' <returns>Verdadero si Se Cerró, Falso si no Se Cerró</returns>
    Public Function RunAndWaitToKill(ByVal FilePath As String) As Boolean

        On Error Resume Next

        RunAndWaitToKill = False

        Dim objWMIService, objStartup, objConfig, objProcess, objStopEvent
        Dim intProcessID, intReturn As Integer
        Dim objWatcher

        objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\cimv2")
        objStartup = objWMIService.Get("Win32_ProcessStartup")
        objConfig = objStartup.SpawnInstance_

        objConfig.ShowWindow = 1
        objProcess = objWMIService.Get("Win32_Process")

        objWatcher = objWMIService.ExecNotificationQuery("SELECT * FROM Win32_ProcessStopTrace")

        intReturn = objProcess.Create(FilePath, Nothing, objConfig, intProcessID)

        If intReturn <> 0 Then
            Exit Function
        End If

        Do
            objStopEvent = objWatcher.NextEvent
        Loop Until objStopEvent.ProcessId = intProcessID

        objWMIService = Nothing
        objStartup = Nothing
        objConfig = Nothing
        objProcess = Nothing
        objWatcher = Nothing
        objStopEvent = Nothing

        RunAndWaitToKill = True

    End Function

#Region " Archivos "

    ''' <summary>
    ''' Ejecuta un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero Si se Ejecutó; Falso si no se ejecutó</returns>
    Public Function FileExecute(ByVal FilePath As String) As Boolean

        On Error Resume Next

        FileExecute = False

        Dim ProcessID As Integer = Shell(FilePath, AppWinStyle.NormalFocus, False, -1)

        If ProcessID <> Nothing Then
            FileExecute = True
        Else
            FileExecute = False
        End If

    End Function

    ''' <summary>
    ''' Devuelve el Nombre de un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Devuelve el Nombre del Archivo</returns>
    Public Function FileName(ByVal FilePath As String, _
                             Optional ByVal NameAndExtension As Boolean = True) As String

        On Error Resume Next

        FileName = Nothing

        Dim FSO As New Scripting.FileSystemObject
        Dim FName As String

        FName = FSO.GetFileName(FilePath)

        If NameAndExtension = True Or FileExtension(FilePath) = "" Then

            FileName = FName

        Else

            FileName = Left(FName, Len(FName) - (Len(FileExtension(FilePath)) + 1))

        End If

    End Function

    ''' <summary>
    ''' Establecer un Nombre a un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ubicación del Archivo</param>
    ''' <param name="NameAndExtension">Nuevo Nombre del Archivo con Extensión</param>
    Public Sub SetFileName(ByVal FilePath As String, _
                           ByVal NameAndExtension As String)

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject
        Dim ArchivoData As Scripting.File

        ArchivoData = FSO.GetFile(FilePath)
        ArchivoData.Name = NameAndExtension

        ArchivoData = Nothing

    End Sub

    ''' <summary>
    ''' Ejecuta un Comando en el Sistema, Como si Estuviera en Ms-Dos
    ''' </summary>
    ''' <param name="CommandToRun">Argumentos a Ejecutar en el Cmd</param>
    ''' <returns>Verdadero se todo Salió Bien, Falso si no Funcionó</returns>
    Public Function FileRunCommand(ByVal hWnd As Integer, _
                                   ByVal CommandToRun As String) As Boolean

        On Error Resume Next

        FileRunCommand = False

        If CommandToRun = Nothing Then
            Exit Function
        End If

        Dim FileBatPath As String
        Dim TempFolderPath As String

        TempFolderPath = SpecialDirectory(MFSSpecialDirectory.UserTemp)
        FileBatPath = FreeFilePath(TempFolderPath, "bat", "TemporalFile")

        Dim DataString As String
        DataString = "@echo off" & vbNewLine & CommandToRun

        FileWriteData(FileBatPath, DataString)
        FileExecute(FileBatPath)

        FileRunCommand = True

    End Function

    ''' <summary>
    ''' Ejecuta un Archivo, Pasándole la Ruta de El como Argumento
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si Lo Ejecutó, Falso si No Funcionó</returns>
    Public Function FileShellRunFile(ByVal FilePath As String) As Boolean

        On Error Resume Next

        FileShellRunFile = False

        If FilePath = Nothing Then
            Exit Function
        End If

        If FileExecute(FilePath) = True Then

            FileShellRunFile = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es una Imagen de Mapa de Bits, Jpg, Gif, Png
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero Si es una Imagen, Falso si No lo Es</returns>
    Public Function FileIsImage(ByVal FilePath As String) As Boolean

        FileIsImage = False

        If FileExist(FilePath) = True AndAlso _
           (LCase(FileExtension(FilePath)) = "bmp" Or _
           LCase(FileExtension(FilePath)) = "jpg" Or _
           LCase(FileExtension(FilePath)) = "jpeg" Or _
           LCase(FileExtension(FilePath)) = "gif" Or _
           LCase(FileExtension(FilePath)) = "png") Then

            FileIsImage = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es de Audio, Mp3, Wav, Wma, Mka
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si es de Audio, Falso si no lo Es</returns>
    Public Function FileIsAudio(ByVal FilePath As String) As Boolean

        FileIsAudio = False

        If FileExist(FilePath) = True AndAlso _
           (LCase(FileExtension(FilePath)) = "wav" Or _
           LCase(FileExtension(FilePath)) = "wma" Or _
           LCase(FileExtension(FilePath)) = "mka" Or _
           LCase(FileExtension(FilePath)) = "mp3") Then

            FileIsAudio = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es de Vídeo, Dat, Avi, Mpg, Mpeg, Divx, Mkv, Wmv, Mp4
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si es de Vídeo, Falso si no lo Es</returns>
    Public Function FileIsVideo(ByVal FilePath As String) As Boolean

        FileIsVideo = False

        If FileExist(FilePath) = True AndAlso _
           (LCase(FileExtension(FilePath)) = "dat" Or _
           LCase(FileExtension(FilePath)) = "avi" Or _
           LCase(FileExtension(FilePath)) = "mpg" Or _
           LCase(FileExtension(FilePath)) = "mpeg" Or _
           LCase(FileExtension(FilePath)) = "divx" Or _
           LCase(FileExtension(FilePath)) = "wmv" Or _
           LCase(FileExtension(FilePath)) = "mp4" Or _
           LCase(FileExtension(FilePath)) = "mkv") Then

            FileIsVideo = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es de Texto Plano,txt, ini, inf, html,js, log
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si es de Texto Plano, Falso si no lo Es</returns>
    Public Function FileIsText(ByVal FilePath As String) As Boolean

        FileIsText = False

        If FileExist(FilePath) = True AndAlso _
           (LCase(FileExtension(FilePath)) = "txt" Or _
           LCase(FileExtension(FilePath)) = "ini" Or _
           LCase(FileExtension(FilePath)) = "inf" Or _
           LCase(FileExtension(FilePath)) = "html" Or _
           LCase(FileExtension(FilePath)) = "vb" Or _
           LCase(FileExtension(FilePath)) = "log" Or _
           LCase(FileExtension(FilePath)) = "xml" Or _
           LCase(FileExtension(FilePath)) = "vbs" Or _
           LCase(FileExtension(FilePath)) = "js" Or _
           LCase(FileExtension(FilePath)) = "php") Then

            FileIsText = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es de Texto Enriquecido, rtf
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si es de Texto Enriquecido, Falso si no lo Es</returns>
    Public Function FileIsRichText(ByVal FilePath As String) As Boolean

        FileIsRichText = False

        If FileExist(FilePath) = True AndAlso _
           LCase(FileExtension(FilePath)) = "rtf" Then

            FileIsRichText = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es un Documento PDF
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si es un Documento PDF, Falso si no lo Es</returns>
    Public Function FileIsPDF(ByVal FilePath As String) As Boolean

        FileIsPDF = False

        If FileExist(FilePath) = True AndAlso _
           LCase(FileExtension(FilePath)) = "pdf" Then

            FileIsPDF = True

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es Comprimido en Zip
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero si es un Archivo Zip, Falso si no lo Es</returns>
    Public Function FileIsZIP(ByVal FilePath As String) As Boolean

        FileIsZIP = False

        If FileExist(FilePath) = True AndAlso _
           LCase(FileExtension(FilePath)) = "zip" Then

            FileIsZIP = True

        End If

    End Function

    ''' <summary>
    ''' Retorna la Extensión de un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Obtener su Extensión</param>
    ''' <returns>Devuelve la extensión del Archivo; en el caso de Error No Devuelve Nada</returns>
    Public Function FileExtension(ByVal FilePath As String) As String

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Return (FSO.GetExtensionName(FilePath))

    End Function

    ''' <summary>
    ''' Determina si un Arhivo Existe en el Sistema de Archivos
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo</param>
    ''' <returns>Verdadero Si Existe, Falso si No Existe</returns>
    Public Function FileExist(ByVal FilePath As String) As Boolean

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject

        Return (FSO.FileExists(FilePath))

    End Function

    ''' <summary>
    ''' Elimina un Archivo en la Papelera de Reciclaje
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Eliminar</param>
    ''' <returns>Verdadero si Pudo Eliminar, Falso si no Pudo</returns>
    Public Function FileRemove(ByVal FilePath() As String) As Boolean

        On Error Resume Next

        FileRemove = False

        Dim SHFileData As SHFILEOPSTRUCT

        SHFileData = New SHFILEOPSTRUCT()
        StringTempFiles = Nothing

        For Each strData As String In FilePath

            DirToDelete = strData
            StringTempFiles = StringTempFiles & DirToDelete & vbNullChar

        Next

        With SHFileData

            .wFunc = FO_DELETE
            .pFrom = StringTempFiles & vbNullChar
            .fFlags = FOF_ALLOWUNDO

        End With

        Dim IntResultSH As Integer

        IntResultSH = SHFileOperation(SHFileData)

        If IntResultSH = Nothing Then
            FileRemove = True
        End If

    End Function

    ''' <summary>
    ''' Elimina Un Archivo Sin Mandarlo a la Papelera de Reciclaje
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Eliminar</param>
    ''' <returns>Verdadero si lo Borró, Falso si no lo Borró</returns>
    Public Function FileDelete(ByVal FilePath As String) As Boolean

        On Error Resume Next

        Dim FSO As New Scripting.FileSystemObject
        FSO.DeleteFile(FilePath, True)

        If Err.Number = Nothing Then
            FileDelete = True
        End If

    End Function

    ''' <summary>
    ''' Escribe Datos a Un Archivo, Creándolo si no Existe
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Escribir</param>
    ''' <param name="FileData">Datos a Guardar</param>
    ''' <returns>Verdadero Si Todo Salió Bien, Falso si No</returns>
    Public Function FileWriteData(ByVal FilePath As String, _
                                  ByVal FileData As String) As Boolean

        On Error Resume Next

        FileDelete(FilePath)
        FileWriteData = False
        Err.Clear()

        Dim numFile As Integer = FreeFile()

        FileOpen(numFile, FilePath, OpenMode.Binary, _
                    OpenAccess.Write, OpenShare.Shared)

        FilePut(numFile, FileData, -1, False)
        FileClose()

        If Err.Number = Nothing Then
            FileWriteData = True
        End If

    End Function

    ''' <summary>
    ''' Lee un Archivo de Texto Plano y Lo Separa en Líneas de Items o Columnas. Tipo INI; Ejemplo Uso: [Data]. No Lee Dobles Tabulaciones ó Enter ó Mixto
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Leer</param>
    ''' <returns>Devuelve una Estructura MFSFileINIDataList con el Contenido de Líneas</returns>
    Public Function FileINIReadListObjects(ByVal FilePath As String) As MFSFileINIDataList

        On Error Resume Next

        Dim Result As MFSFileINIDataList
        Dim numFile As Integer

        With Result

            ReDim .LineItem(1)
            .LinesCount = 0

        End With

        Dim DataString As String = Nothing

        numFile = FreeFile()
        FileOpen(numFile, FilePath, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Return Result
        End If

        Do While EOF(numFile) = False

            Err.Clear()
            DataString = Nothing
            DataString = LineInput(numFile)

            If Err.Number <> Nothing Then
                Exit Do
            End If

            'We check if is string different to nothing
            If DataString <> Nothing Then

                'If is it type [whatever] its a column object
                If Left(DataString, 1) = "[" And Right(DataString, 1) = "]" Then

                    With Result

                        ReDim Preserve .LineItem(.LinesCount)
                        .LineItem(.LinesCount) = DataString
                        .LinesCount = .LinesCount + 1

                    End With

                End If

            End If

        Loop

        FileClose(numFile)

        Return Result

    End Function

    ''' <summary>
    ''' Lee un Archivo de Texto Plano y Devuelve sus Lineas en un Array. Nombre de Columna Sensible a Mayúsculas, Tipo INI; Ejemplo Uso: [Data]. No Lee Dobles Tabulaciones ó Enter ó Mixto
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Leer</param>
    ''' <returns>Devuelve una Estructura MFSFileINIDataList con el Contenido de Líneas</returns>
    Public Function FileINIReadListData(ByVal FilePath As String, _
                           Optional ByVal NamedColumn As String = "autorun") As MFSFileINIDataList

        On Error Resume Next

        Dim Result As MFSFileINIDataList
        Dim numFile As Integer

        With Result

            ReDim .LineItem(1)
            .LinesCount = 0

        End With

        Dim DataString As String = Nothing

        numFile = FreeFile()
        FileOpen(numFile, FilePath, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Return Result
        End If

        Do While EOF(numFile) = False

            DataString = Nothing
            DataString = LineInput(numFile)

            'We check if is string "[whatever]" type
            If LCase(Left(DataString, 1)) = "[" And LCase(Right(DataString, 1)) = "]" Then

                'If is it type "[NamedColumn]" we read all your data file string
                If LCase(DataString) = "[" & LCase(NamedColumn) & "]" Then

                    'We calculate the number of items in that particular column
                    Do While EOF(numFile) = False

                        DataString = Nothing
                        DataString = LineInput(numFile)

                        If DataString = Nothing Then

                            Exit Do

                        End If

                        If LCase(Left(DataString, 1)) = "[" And LCase(Right(DataString, 1)) = "]" Then

                            Exit Do

                        End If

                        Result.LinesCount = Result.LinesCount + 1

                    Loop

                    Exit Do

                End If

            End If

        Loop

        FileClose(numFile)

        If Result.LinesCount = Nothing Then

            Return Result

        End If

        ReDim Result.LineItem(Result.LinesCount)

        numFile = FreeFile()

        FileOpen(numFile, FilePath, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        Dim I As Integer

        Do While EOF(numFile) = False

            DataString = Nothing
            DataString = LineInput(numFile)

            'We test if is string "[whatever]" type
            If Left(DataString, 1) = "[" And Right(DataString, 1) = "]" Then

                'If is it type "[NamedColumn]" we read all your data file string
                If LCase(DataString) = "[" & LCase(NamedColumn) & "]" Then

                    'We save the data of file in Lines() data member
                    I = 0

                    Do While EOF(numFile) = False

                        DataString = Nothing
                        DataString = LineInput(numFile)

                        If DataString = Nothing Then

                            Exit Do

                        End If

                        If LCase(Left(DataString, 1)) = "[" And LCase(Right(DataString, 1)) = "]" Then

                            Exit Do

                        End If

                        Result.LineItem(I) = DataString
                        I = I + 1

                    Loop

                    Exit Do

                End If

            End If

        Loop

        FileClose(numFile)

        Return Result

    End Function

    ''' <summary>
    ''' Lee Datos Sin tabulaciones ó Enter de un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Leer</param>
    ''' <returns>Devuelve una Cadena de Datos del Documento</returns>
    Public Function FileReadData(ByVal FilePath As String) As String

        On Error Resume Next

        Dim DataString As String = Nothing
        Dim numFile As Integer
        Dim tempDataString As String = Nothing

        numFile = FreeFile()

        FileOpen(numFile, FilePath, OpenMode.Binary, _
                OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Exit Function
        End If

        Dim DataAuxString As String = Nothing
        Dim FileLength As Long
        Dim FileLengthMB As Long
        Dim FinalString As Integer

        FileLength = LOF(numFile)

        If FileLength > 50000 Then

            For FileLengthMB = 1 To FileLength Step 50000

                'If the file length remaining can read it then load the data.

                FinalString = FileLength - FileLengthMB

                If FinalString < 50000 Then

                    'Here read all, the data remaining
                    tempDataString = Space(FinalString + 1)
                    FileGet(numFile, tempDataString)
                    DataAuxString = DataAuxString & tempDataString
                    Exit For

                Else

                    'Here not read all, but au less 50000 bytes.
                    tempDataString = Space(50000)
                    FileGet(numFile, tempDataString)
                    DataAuxString = DataAuxString & tempDataString

                End If

            Next

        Else

            tempDataString = tempDataString & Space(FileLength)
            FileGet(numFile, tempDataString)
            DataAuxString = tempDataString

        End If

        'Here put the string
        DataString = DataAuxString

        FileClose()

        Return DataString

    End Function

    ''' <summary>
    ''' Tipo Base de Datos de Hojas Simple con Datos Limpios y sin Prefijos o Sufijos de Datos
    ''' </summary>
    Public Structure MFSFileDataSheetsItem

        Dim Item As String()

    End Structure

    ''' <summary>
    ''' Tipo Base de Datos de Hojas con Varias Columnas
    ''' </summary>
    Public Structure MFSFileDataSheetsColumn

        Dim Column As MFSFileDataSheetsItem()

    End Structure

    ''' <summary>
    ''' Escribe Datos de Hojas de Datos en un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Escribir</param>
    ''' <param name="DataSheets">Estructura de Datos ByRef MFSFileDataSheetsColumn a Escribir en el Archivo</param>
    ''' <returns>Verdadero Si Todo Salió Bien, Falso si No</returns>
    Public Function FileWriteDataSheets3(ByVal FilePath As String, _
                               ByRef DataSheets As MFSFileDataSheetsColumn) _
                               As Boolean

        On Error Resume Next

        FileWriteDataSheets3 = False

        Dim numFile As Integer = FreeFile()
        Dim StrData As String
        Dim ColumnsCount, ItemsCount As Long
        Dim ItemLen As Integer
        Dim X, Y As Long

        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite)

        If Err.Number <> Nothing Then

            MsgBox(Err.Description, MsgBoxStyle.Critical, Err.Number)
            FileClose(numFile)
            Exit Function

        End If

        Seek(numFile, 1)
        FilePut(numFile, Title3)
        ColumnsCount = UBound(DataSheets.Column) + 1
        FilePut(numFile, ColumnsCount)
        ItemsCount = UBound(DataSheets.Column(0).Item) + 1
        FilePut(numFile, ItemsCount)

        For X = LBound(DataSheets.Column) To UBound(DataSheets.Column)
            For Y = LBound(DataSheets.Column(X).Item) To _
            UBound(DataSheets.Column(X).Item)

                StrData = Nothing
                StrData = DataSheets.Column(X).Item(Y)

                ItemLen = Len(StrData)
                FilePut(numFile, ItemLen)

                If StrData <> Nothing Then FilePut(numFile, StrData, -1, False)

            Next
        Next

        FileClose(numFile)

        FileWriteDataSheets3 = True

    End Function

    ''' <summary>
    ''' Escribe Datos de Hojas de Datos en un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Escribir</param>
    ''' <param name="DataSheets">Estructura de Datos ByRef MFSFileDataSheetsColumn a Escribir en el Archivo</param>
    ''' <returns>Verdadero Si Todo Salió Bien, Falso si No</returns>
    Public Function FileWriteDataSheets(ByVal FilePath As String, _
                               ByRef DataSheets As MFSFileDataSheetsColumn) _
                               As Boolean

        On Error Resume Next

        FileWriteDataSheets = False

        Dim numFile As Integer = FreeFile()
        Dim StrData As String
        Dim ColumnsCount, ItemsCount, ItemLen As Integer
        Dim X, Y As Integer

        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite)

        If Err.Number <> Nothing Then

            MsgBox(Err.Description, MsgBoxStyle.Critical, Err.Number)
            FileClose(numFile)
            Exit Function

        End If

        Seek(numFile, 1)
        FilePut(numFile, Title)
        ColumnsCount = UBound(DataSheets.Column) + 1
        FilePut(numFile, ColumnsCount)
        ItemsCount = UBound(DataSheets.Column(0).Item) + 1
        FilePut(numFile, ItemsCount)

        For X = LBound(DataSheets.Column) To UBound(DataSheets.Column)
            For Y = LBound(DataSheets.Column(X).Item) To _
            UBound(DataSheets.Column(X).Item)

                StrData = Nothing
                StrData = DataSheets.Column(X).Item(Y)

                ItemLen = Len(StrData)
                FilePut(numFile, ItemLen)

                If StrData <> Nothing Then FilePut(numFile, StrData, -1, False)

            Next
        Next

        FileClose(numFile)

        FileWriteDataSheets = True

    End Function

    ''' <summary>
    ''' Determina si un Archivo ha Sido Encriptado, codificando sus Datos y con la Extensión cdp
    ''' </summary>
    ''' <param name="FilePathToDencript">Ruta del Archivo a Revisar</param>
    ''' <returns>Verdadero si está Encriptado, Falso si no lo Está</returns>
    Public Function FileReadIsEncripted(ByVal FilePathToDencript As String) As Boolean

        On Error Resume Next

        FileReadIsEncripted = False

        If LCase(FileExtension(FilePathToDencript)) <> "cdp" Then
            Exit Function
        End If

        Dim numFile As Integer
        Dim ReadString As String

        numFile = FreeFile()
        FileOpen(numFile, FilePathToDencript, OpenMode.Binary, _
                 OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Exit Function
        End If

        'Primero lee el archivo para determinar si es de permisos o no
        ReadString = InputString(numFile, Len(TitleEncript))

        If LCase(ReadString) <> LCase(TitleEncript) Then

            FileClose(numFile)
            Exit Function

        Else

            FileClose(numFile)
            FileReadIsEncripted = True

        End If

    End Function

    ''' <summary>
    ''' Lee un Archivo Encriptado y lo Desencripta y Lo Guarda en un Destino Específico
    ''' </summary>
    ''' <param name="FilePathToDecodify">Ruta del Archivo a Leer y Decodificar</param>
    ''' <returns>Una Cadena con la Ruta del Archivo Leído</returns>
    Public Function FileReadEncriptedData(ByVal FilePathToDecodify As String, _
                                          Optional ByVal PassWord As String = Nothing) As String

        On Error Resume Next

        If FileReadIsEncripted(FilePathToDecodify) <> True Then
            MsgBox("No es un archivo codificado", MsgBoxStyle.Critical, "Error de Archivo")
            Return Nothing
        End If

        Err.Clear()

        Dim numFile As Integer
        Dim ReadString As String

        numFile = FreeFile()
        FileOpen(numFile, FilePathToDecodify, OpenMode.Binary, _
                 OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then

            MsgBox("No se puede leer al archivo de origen...", MsgBoxStyle.Critical, _
                   "Error de lectura")

            Exit Function

        End If

        'Primero lee el archivo para determinar si es de permisos o no
        ReadString = InputString(numFile, Len(TitleEncript))

        If LCase(ReadString) <> LCase(TitleEncript) Then

            FileClose(numFile)

            MsgBox("El archivo no esta codificado...", MsgBoxStyle.Critical, _
                   "Error de lectura")

            Exit Function

        Else

            'Si es de permisos entonces hay que verificar si el permiso nos sirve 
            'Antes que nada leemos la contraseña
            Dim TSecure As String = InputString(numFile, LenSecureString())

            'Existe contraseña global? entonces es la que 
            'debemos probar al principio si no está pues la debemos pedir
            Dim StrPregunta As String = "Introduzca aqui la Contraseña del Archivo:"
            Dim I As Integer

            If PassWord = Nothing Then

                For I = 0 To 2

                    ReadString = InputBox(StrPregunta, "Contraseña", Nothing)

                    If ReadString = Nothing Then

                        MsgBox("Cancelado por el usuario", MsgBoxStyle.Critical, "Cancelado")

                        FileClose(numFile)

                        Return Nothing

                    End If

                    'Probamos la clave si esta bien salimos del for con esta clave
                    If ReadString = ReadSecureString(TSecure) Then

                        Exit For

                    Else

                        'Si es la tercera no va mas
                        If I = 2 Then

                            MsgBox("Ha superado el numero de intentos para la contraseña...", _
                                  MsgBoxStyle.Critical, "Numero de intentos superado")

                            Exit For

                        Else

                            'Si no esta bien le preguntamos hasta 2 veces mas
                            StrPregunta = "Contraseña incorrecta, Introduzca aqui la Contraseña del Archivo:"

                        End If

                    End If

                Next

            Else

                'La contraseña pudo venir de la llamada a la función
                ReadString = PassWord

            End If

            'Si la contraseña que nos dio el usuario está erradas pues adios
            If ReadString <> ReadSecureString(TSecure) Then

                MsgBox("Contraseña incorrecta", MsgBoxStyle.Critical, "Contraseña incorrecta")

                FileClose(numFile)

                Exit Function

            End If

            'Si llegamos hasta aca es porque la contraseña estuvo correcta
            'Leemos la extensión original del archivo
            ReadString = InputString(numFile, LenSecureString())
            Dim TExt As String = ReadSecureString(ReadString)

            'Leemos el resto del archivo codificado:
            Dim LenOutput As Long = LOF(numFile) - (Len(TitleEncript) + _
            (LenSecureString() * 2))

            Dim FileLength As Long
            Dim FinalString As Integer
            Dim tempDataString As String = Nothing
            Dim DataAuxString As String = Nothing

            FileLength = LenOutput

            For I = 1 To FileLength Step 32000

                'If the file length remaining can read it then load the data.

                FinalString = FileLength - I

                If FinalString < 32000 Then

                    'Here read all, the data remaining
                    tempDataString = Space(FinalString + 1)
                    FileGet(numFile, tempDataString)
                    DataAuxString = DataAuxString & tempDataString
                    Exit For

                Else

                    'Here not read all, but au less 32000 bytes.
                    tempDataString = Space(32000)
                    FileGet(numFile, tempDataString)
                    DataAuxString = DataAuxString & tempDataString

                End If

            Next

            'Here put the string
            ReadString = DataAuxString

            'Obtenga la ruta del Directorio Actual
            Dim TPath As String
            TPath = FSOParent(FilePathToDecodify)
            TPath = RepairFolderPath(TPath)

            'Obtenga el Nombre del Archivo
            Dim TFileName As String
            TFileName = FileName(FilePathToDecodify, False)

            'Obtenga una Ruta Libre
            Dim NPath As String
            NPath = FreeFilePath(TPath, TExt, TFileName)

            Dim TDataString As String = DeCodifyString(ReadString)

            'Ahora Escribimos los Datos de Archivo a la Ruta libre
            FileWriteData(NPath, TDataString)

            FileClose(numFile)

            Return NPath

        End If

    End Function

    Public Function CreateShortcut(ByVal FilePath As String, _
                                   ByVal ExecutableFilePath As String, _
                                   ByVal FileDescription As String) As Boolean

        On Error Resume Next

        Dim oWS As Object
        Dim oLink As Object

        oWS = CreateObject("WScript.Shell")

        Dim PathToCreateShortCut As String
        PathToCreateShortCut = StringParentFolder(FilePath)

        oLink = oWS.CreateShortcut(FilePath)
        oLink.TargetPath = ExecutableFilePath
        oLink.WindowStyle = 1
        oLink.IconLocation = ExecutableFilePath & ", 0"
        oLink.Description = FileDescription
        oLink.WorkingDirectory = PathToCreateShortCut
        oLink.Save()

    End Function

    ''' <summary>
    ''' Titulos de Archivo
    ''' </summary>
    Private Const Title As String = "MFSFileDataSheetsArray"
    Private Const Title2 As String = "MFSFileDataSheets2.0"
    Private Const Title3 As String = "MFSFileDataSheets3.0"
    Private Const TitleEncript As String = "MFSFileDataEncripted"

    ''' <summary>
    ''' Longitud Fija de los Campos de Contraseña y Extensión de un Archivo cdp
    ''' </summary>
    Private Function LenSecureString() As Integer
        Return 256
    End Function

    ''' <summary>
    ''' Escribe una Cadena Corta (Contraseña o Extensión) en Hexadecimal, Rellena con Ceros Hasta LenSecureString
    ''' </summary>
    Private Function WriteSecureString(ByVal TextString As String) As String
        Return Left(TextToHexText(TextString) & StrDup(LenSecureString(), "0"), LenSecureString())
    End Function

    ''' <summary>
    ''' Lee una Cadena Escrita por WriteSecureString
    ''' </summary>
    Private Function ReadSecureString(ByVal SecureString As String) As String
        Return HexTextToText(SecureString).TrimEnd(Chr(0))
    End Function

    ''' <summary>
    ''' Codifica los Datos de un Archivo cdp
    ''' </summary>
    Private Function CodifyString(ByVal TextString As String) As String
        Return TextToHexText(TextString)
    End Function

    ''' <summary>
    ''' Decodifica los Datos de un Archivo cdp
    ''' </summary>
    Private Function DeCodifyString(ByVal CodifiedString As String) As String
        Return HexTextToText(CodifiedString)
    End Function

    ''' <summary>
    ''' Cadenas Estándar
    ''' </summary>
    Private Const Cero As Integer = 0
    Private Const Uno As Integer = 1
    Private Const ContraBarra As String = "\"

    ''' <summary>
    ''' Escribe un Archivo y Lo Codifica en Datos Resguardados. 
    ''' </summary>
    ''' <param name="FilePathToEncript">Ruta del Archivo a Codificar</param>
    ''' <returns>Una Cadena de Texto con la Ruta del Archivo Codificado</returns>
    Public Function FileWriteEncriptedData(ByVal FilePathToEncript As String, _
                                           ByVal PassWord As String) As String

        On Error Resume Next

        Dim FileDataString As String = Nothing
        Dim TBInt As String = Nothing
        Dim TSecure As String = Nothing
        Dim NewTitle As String

        If PassWord = Nothing Then

            Dim IntCheck As Integer

            For IntCheck = Cero To 2
                TBInt = _
                     InputBox("Introduzca una contraseña para el archivo:", _
                              "Contraseña")

                If TBInt <> Nothing Then
                    Exit For
                Else

                    If TBInt = Nothing Then
                        MsgBox("Cancelado por el usuario...", MsgBoxStyle.Critical, "Cancelado")
                        Exit For
                    End If

                End If

            Next

            If TBInt = Nothing Then Return Nothing

            TSecure = WriteSecureString(TBInt)

        Else

            TSecure = WriteSecureString(PassWord)

        End If

        'Obtenga la Extensión del Archivo y Codifiquela
        TBInt = WriteSecureString(FileExtension(FilePathToEncript))

        'Obtenga los Datos de Archivo y Codifiquelos
        Dim DA As String = FileReadData(FilePathToEncript)
        Dim TDataString As String = CodifyString(DA)

        'Obtenga el Nuevo Titulo del Archivo
        NewTitle = TitleEncript & TSecure & TBInt & TDataString

        'Obtenga la ruta del Directorio Actual
        Dim TPath As String
        TPath = FSOParent(FilePathToEncript)
        TPath = RepairFolderPath(TPath)

        'Obtenga el Nombre del Archivo
        Dim TFileName As String
        TFileName = FileName(FilePathToEncript, False)

        'Obtenga una Ruta Libre
        Dim NPath As String
        NPath = FreeFilePath(TPath, "cdp", TFileName)

        'Ahora Escribimos los Datos Codificados a la Ruta libre
        FileWriteData(NPath, NewTitle)
        FileWriteEncriptedData = NPath

    End Function

    ''' <summary>
    ''' Determina si un Archivo es del Tipo Datasheets
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo ha Revisar</param>
    ''' <returns>Verdadero Si es Datasheets, Falso si no Lo Es</returns>
    Public Function FileReadIsDataSheets(ByVal FilePath As String) As Boolean

        FileReadIsDataSheets = False
        On Error Resume Next
        Dim numFile As Integer
        Dim ReadString As String

        If FileLen(FilePath) < Len(Title) Then
            Exit Function
        End If

        numFile = FreeFile()
        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Exit Function
        End If

        ReadString = InputString(numFile, Len(Title))

        If LCase(ReadString) <> LCase(Title) Then

            FileClose(numFile)
            Exit Function

        Else

            FileClose()
            FileReadIsDataSheets = True

        End If

    End Function

    Public Function FileReadIsDataSheets3(ByVal FilePath As String) As Boolean

        FileReadIsDataSheets3 = False
        On Error Resume Next
        Dim numFile As Integer
        Dim ReadString As String

        If FileLen(FilePath) < Len(Title3) Then
            Exit Function
        End If

        numFile = FreeFile()
        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Exit Function
        End If

        ReadString = InputString(numFile, Len(Title3))

        If LCase(ReadString) <> LCase(Title3) Then

            FileClose(numFile)
            Exit Function

        Else

            FileClose()
            FileReadIsDataSheets3 = True

        End If

    End Function


    ''' <summary>
    ''' Lee un Archivo de Datasheets y Devuelve una Estructura de Datos MFSFileDataSheetsColumn
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Leer</param>
    ''' <returns>Devuelve la estructura de Datos MFSFileDataSheetsColumn con Resultados Positivos; Devuelve Nothing si Hay Error, si es que le Hay</returns>
    Public Function FileReadDataSheets(ByVal FilePath As String) As MFSFileDataSheetsColumn

        On Error Resume Next

        ReDim FileReadDataSheets.Column(Cero)
        ReDim Preserve FileReadDataSheets.Column(Cero).Item(Cero)

        Dim numFile, I, J As Integer
        Dim ColumnsCount, ItemsCount, ItemLen As Integer
        Dim ReadString As String

        If FileLen(FilePath) < Len(Title) Then

            FileReadDataSheets.Column(Cero).Item.SetValue(Nothing, Cero)
            Exit Function

        End If

        ColumnsCount = -1
        ItemsCount = -1
        numFile = FreeFile()

        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        ReadString = InputString(numFile, Len(Title))

        If LCase(ReadString) <> LCase(Title) Then

            FileClose(numFile)
            Exit Function

        Else

            FileGet(numFile, ColumnsCount)
            FileGet(numFile, ItemsCount)

            If ColumnsCount < 1 Then

                FileClose(numFile)
                Exit Function

            End If

            If ItemsCount < 1 Then

                FileClose(numFile)
                Exit Function

            End If

            'Aqui Debe Inicializarlo con valores para trabajar.
            ReDim Preserve FileReadDataSheets.Column(ColumnsCount - 1)

            For I = 0 To ColumnsCount - 1

                ReDim Preserve FileReadDataSheets.Column(I).Item(ItemsCount - 1)

                For J = 0 To ItemsCount - 1

                    ReadString = Nothing
                    FileGet(numFile, ItemLen)

                    If ItemLen > 0 Then
                        ReadString = InputString(numFile, ItemLen)
                        FileReadDataSheets.Column(I).Item(J) = ReadString.Clone
                    Else
                        FileReadDataSheets.Column(I).Item(J) = Nothing
                    End If

                Next

            Next

        End If

        FileClose(numFile)

    End Function

    ''' <summary>
    ''' Lee un Archivo de Datasheets y Devuelve una Estructura de Datos MFSFileDataSheetsColumn
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Leer</param>
    ''' <returns>Devuelve la estructura de Datos MFSFileDataSheetsColumn con Resultados Positivos; Devuelve Nothing si Hay Error, si es que le Hay</returns>
    Public Function FileReadDataSheets3(ByVal FilePath As String) As MFSFileDataSheetsColumn

        On Error Resume Next

        ReDim FileReadDataSheets3.Column(Cero)
        ReDim Preserve FileReadDataSheets3.Column(Cero).Item(Cero)

        Dim numFile As Integer
        Dim X, Y As Long
        Dim ColumnsCount, ItemsCount As Long
        Dim ItemLen As Integer
        Dim ReadString As String

        If FileLen(FilePath) < Len(Title3) Then

            FileReadDataSheets3.Column(Cero).Item.SetValue(Nothing, Cero)
            Exit Function

        End If

        ColumnsCount = -1
        ItemsCount = -1
        numFile = FreeFile()

        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        ReadString = InputString(numFile, Len(Title3))

        If LCase(ReadString) <> LCase(Title3) Then

            FileClose(numFile)
            Exit Function

        Else

            FileGet(numFile, ColumnsCount)
            FileGet(numFile, ItemsCount)

            If ColumnsCount < 1 Then

                FileClose(numFile)
                Exit Function

            End If

            If ItemsCount < 1 Then

                FileClose(numFile)
                Exit Function

            End If

            'Aqui Debe Inicializarlo con valores para trabajar.
            ReDim Preserve FileReadDataSheets3.Column(ColumnsCount - 1)

            For X = Cero To ColumnsCount - 1

                ReDim Preserve FileReadDataSheets3.Column(X).Item(ItemsCount - 1)

                For Y = Cero To ItemsCount - 1

                    ReadString = Nothing
                    FileGet(numFile, ItemLen)

                    If ItemLen > Cero Then
                        ReadString = InputString(numFile, ItemLen)
                        FileReadDataSheets3.Column(X).Item(Y) = ReadString.Clone
                    Else
                        FileReadDataSheets3.Column(X).Item(Y) = Nothing
                    End If

                Next

            Next

        End If

        FileClose(numFile)

    End Function

    ''' <summary>
    ''' Lee un Archivo de Datasheets o Base de Datos Simple y Devuelve una Estructura de Datos MFSFileDataSheetsColumn
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Leer</param>
    ''' <returns>Devuelve la estructura de Datos MFSFileDataSheetsColumn con Resultados Positivos; Devuelve Nothing si Hay Error, si es que le Hay</returns>
    Public Function FileReadDataSheets2(ByVal FilePath As String) As MFSFileDataSheetsColumn

        On Error Resume Next

        ReDim FileReadDataSheets2.Column(Cero)
        ReDim Preserve FileReadDataSheets2.Column(Cero).Item(Cero)
        Dim numFile As Integer
        Dim I, J, X As Long
        Dim ColumnsCount, ItemsCount, ItemLen As Long
        Dim ReadString As String

        If FileLen(FilePath) <= Len(Title2) Then

            FileReadDataSheets2.Column(Cero).Item.SetValue(Nothing, Cero)
            Exit Function

        End If

        ColumnsCount = -1
        ItemsCount = -1
        numFile = FreeFile()
        FileOpen(numFile, FilePath, OpenMode.Binary, _
                OpenAccess.Read, OpenShare.Shared)
        ReadString = Title2
        FileGet(numFile, ReadString, -1, False)

        If LCase(ReadString) <> LCase(Title2) Then

            FileClose(numFile)
            Exit Function

        Else

            FileGet(numFile, ColumnsCount)
            FileGet(numFile, ItemsCount)

            If ColumnsCount < 1 Then

                FileClose(numFile)
                Exit Function

            End If

            If ItemsCount < 1 Then

                FileClose(numFile)
                Exit Function

            End If

            'Aqui Debe Inicializarlo con valores para trabajar.
            ReDim Preserve FileReadDataSheets2.Column(ColumnsCount - 1)

            For I = 0 To ColumnsCount - 1

                ReDim Preserve FileReadDataSheets2.Column(I).Item(ItemsCount - 1)

                For J = 0 To ItemsCount - 1

                    ReadString = Nothing
                    FileGet(numFile, ItemLen)

                    If ItemLen > Cero Then

                        For X = 1 To ItemLen Step 32000

                            'Cuando sea menor que el numero de bytes que puedo tomar a la vez
                            If ItemLen < 32000 Then

                                ReadString = Space(ItemLen)
                                Exit For

                            End If

                            'Cuando no son menor que los bytes que contienen la variable y la resta no alcanza
                            'para tomar el maximo pues se le resta a sus bytes y se toma lo que falta
                            If ItemLen - X < 32000 Then

                                ReadString = ReadString & Space(ItemLen - (X - 1))
                                Exit For

                            End If

                            ReadString = ReadString & Space(32000)

                        Next

                        FileGet(numFile, ReadString, -1, False)
                        FileReadDataSheets2.Column(I).Item(J) = ReadString

                    Else

                        FileReadDataSheets2.Column(I).Item(J) = Nothing

                    End If

                Next

            Next

            FileClose(numFile)

        End If

    End Function

    ''' <summary>
    ''' Determina si un Archivo es del Tipo Datasheets
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo ha Revisar</param>
    ''' <returns>Verdadero Si es Datasheets, Falso si no Lo Es</returns>
    Public Function FileReadIsDataSheets2(ByVal FilePath As String) As Boolean

        FileReadIsDataSheets2 = False
        On Error Resume Next
        Dim numFile As Integer
        Dim ReadString As String

        If FileLen(FilePath) < Len(Title2) Then
            Exit Function
        End If

        numFile = FreeFile()
        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        If Err.Number <> Nothing Then
            Exit Function
        End If

        ReadString = InputString(numFile, Len(Title2))

        If LCase(ReadString) <> LCase(Title2) Then

            FileClose(numFile)
            Exit Function

        Else

            FileClose()
            FileReadIsDataSheets2 = True

        End If

    End Function

    ''' <summary>
    ''' Escribe Datos de Hojas de Datos en un Archivo
    ''' </summary>
    ''' <param name="FilePath">Ruta del Archivo a Escribir</param>
    ''' <param name="DataSheets">Estructura de Datos ByRef MFSFileDataSheetsColumn a Escribir en el Archivo</param>
    ''' <returns>Verdadero Si Todo Salió Bien, Falso si No</returns>
    Public Function FileWriteDataSheets2(ByVal FilePath As String, _
                               ByRef DataSheets As MFSFileDataSheetsColumn) As Boolean

        On Error Resume Next

        'Borre el Archivo Anterior
        FileDelete(FilePath)
        FileWriteDataSheets2 = False
        Err.Clear()

        Dim numFile As Integer = FreeFile()
        Dim StrData As String
        Dim ColumnsCount, ItemsCount, ItemLen As Long
        Dim X, Y As Long

        FileOpen(numFile, FilePath, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)

        If Err.Number <> Nothing Then

            MsgBox(Err.Description, MsgBoxStyle.Critical, Err.Number)
            FileClose(numFile)
            Exit Function

        End If

        Seek(numFile, 1)
        FilePut(numFile, Title2, -1, False)
        ColumnsCount = UBound(DataSheets.Column) + 1
        FilePut(numFile, ColumnsCount)
        ItemsCount = UBound(DataSheets.Column(0).Item) + 1
        FilePut(numFile, ItemsCount)

        If ColumnsCount < 1 Then
            FileClose()
            Exit Function
        End If

        If ItemsCount < 1 Then
            FileClose()
            Exit Function
        End If

        For X = LBound(DataSheets.Column) To UBound(DataSheets.Column)

            For Y = LBound(DataSheets.Column(X).Item) To _
            UBound(DataSheets.Column(X).Item)

                StrData = DataSheets.Column(X).Item(Y)
                ItemLen = Len(StrData)
                FilePut(numFile, ItemLen)
                If StrData <> Nothing Then FilePut(numFile, StrData, -1, False)

            Next

        Next

        FileClose(numFile)
        FileWriteDataSheets2 = True

        Exit Function

    End Function

    ''' <summary>
    ''' Cuanta la cantidad se Archivos en una Carpeta Filtrados por Extensión; Ejemplo Extensión: "mp3"
    ''' </summary>
    ''' <param name="FolderPath">Ruta de la Carpeta</param>
    ''' <param name="FilesExtension">Extensión de los Archivos Sin Punto</param>
    ''' <returns>Un Entero Largo con la Cantidad de Archivos</returns>
    ''' <remarks>Si se Deja Nothing a FilesExtension la Función Devuelve 
    ''' la Misma Cantidad Que Devuelve FolderFilesCount para la Carpeta en Cuestión</remarks>
    Public Function FolderFilesCountByExtension(ByVal FolderPath As String, _
                                               Optional ByVal FilesExtension As String = Nothing) As Long

        On Error Resume Next

        FolderFilesCountByExtension = Cero

        Dim FSO As New Scripting.FileSystemObject
        Dim objtempFolder As Scripting.Folder
        Dim _File As Scripting.File

        'Carpeta Actual
        objtempFolder = FSO.GetFolder(FolderPath)

        If objtempFolder.Files.Count > Cero Then

            'Si no se ha definido extensión entonces
            'debemos regresar la cantidad de archivos totales
            If FilesExtension = Nothing Then

                Return objtempFolder.Files.Count

            End If

            'Si se ha definido una extensión entonces debemos
            'Revisar archivo por archivo para calcular la cantidad
            Dim CountOfFiles As Long = Nothing

            For Each _File In objtempFolder.Files

                If LCase(FileExtension(_File.Path)) = LCase(FilesExtension) Then
                    CountOfFiles = CountOfFiles + 1
                End If

            Next

            FolderFilesCountByExtension = CountOfFiles

        End If

    End Function

#End Region

End Module
