Imports System.Runtime.InteropServices

''' <summary>
''' PlayThisSound uses My.Computer.Audio. The Win32 declarations are used only by the private
''' routines RunSound and Reproducir_WAV.
''' </summary>
Module Sounds
    Private Declare Function GetShortPathName Lib "kernel32" _
        Alias "GetShortPathNameA" _
    (ByVal lpszLongPath As String, _
     ByVal lpszShortPath As String, _
     ByVal lBuffer As Long) _
   As Long

    Private Declare Function mciExecute Lib "winmm.dll" _
    (ByVal lpstrCommand As String) _
    As Long
    Private Declare Function PlaySound Lib "winmm.dll" _
    Alias "PlaySoundA" _
    (ByVal lpszName As String, _
     ByVal hModule As Long, _
     ByVal dwFlags As Long) _
    As Long
    Private ret As Long
    Private path As String
    ''' <summary>
    ''' These values are the same as the constants below. PlaySound expects them combined with Or.
    ''' </summary>
    Private Enum Flags
        SND_SYNC = &H0
        SND_ASYNC = &H1
        SND_NODEFAULT = &H2
        SND_MEMORY = &H4
        SND_LOOP = &H8
        SND_NOSTOP = &H10
        SND_NOWAIT = &H2000
        SND_ALIAS = &H10000
        SND_ALIAS_ID = &H110000
        SND_FILENAME = &H20000
        SND_RESOURCE = &H40004
    End Enum

    Private Const SND_APPLICATION = &H80 'look for application specific association
    Private Const SND_ALIAS = &H10000 'name is a WIN.INI [sounds] entry
    Private Const SND_ALIAS_ID = &H110000 'name is a WIN.INI [sounds] entry identifier
    Private Const SND_ASYNC = &H1 'play asynchronously
    Private Const SND_SYNC = &H0 'play synchronously (default)
    Private Const SND_FILENAME = &H20000 'name is a file name
    Private Const SND_LOOP = &H8 'loop the sound until next sndPlaySound
    Private Const SND_MEMORY = &H4 'lpszSoundName points to a memory file
    Private Const SND_NODEFAULT = &H2 'silence not default, if sound not found
    Private Const SND_NOSTOP = &H10 'don't stop any currently playing sound
    Private Const SND_NOWAIT = &H2000 'don't wait if the driver is busy
    Private Const SND_PURGE = &H40 'purge non-static events for task
    Private Const SND_RESOURCE = &H40004

    ''' <summary>
    ''' Procedimeinto que reproduce un sonido
    ''' </summary>
    ''' <param name="comando">Comando MCI a ejecutar</param>
    ''' <param name="path">Ruta del archivo de sonido</param>
    Private Sub RunSound(ByVal comando As String, ByVal path As String)
        Dim wav As String
        ' The path is wrapped in double quotes so that a name with spaces stays a single MCI
        ' argument. Example: play "my song.wav".
        wav = comando & " " & Chr(34) & path & Chr(34)
        Call mciExecute(wav)
    End Sub

    ''' <summary>
    ''' Reproduce un sonido WAVE
    ''' </summary>
    ''' <param name="Archivo">Ruta del archivo WAVE</param>
    ''' <param name="Flags">Opciones de reproduccion</param>
    Private Sub Reproducir_WAV(ByVal Archivo As String, _
             ByVal Flags As Long)
        'anulamos la captación de errores
        On Error Resume Next
        Dim ret As Long
        ' The return value is stored but never read. Errors are suppressed.
        ret = PlaySound(Archivo, 0, Flags)
    End Sub

    ''' <summary>
    ''' Reproduce un sonido.
    ''' </summary>
    ''' <param name="FilePath">Cadena de texto con la ruta del archivo</param>
    ''' <param name="AudioLoop">(Opcional) Con valor True para que sea un bucle continuo</param>
    Public Sub PlayThisSound(ByVal FilePath As String, Optional ByVal AudioLoop As Boolean = False)
        If AudioLoop = False Then
            ' The sound plays once in the background, and the call returns before playback ends.
            ' There is no error handler, so a missing file or an empty path throws.
            My.Computer.Audio.Play(FilePath)
        Else
            ' The loop repeats until another Play call or My.Computer.Audio.Stop.
            My.Computer.Audio.Play(FilePath, AudioPlayMode.BackgroundLoop)
        End If
    End Sub

    ''' <summary>
    ''' Lee una entrada del Registro de Windows
    ''' </summary>
    ''' <param name="KeyRegPath">Ruta de la entrada del registro a leer</param>
    ''' <returns>Devuelve un valor de tipo Object con el contenido del registro de Windows.</returns>
    Private Function RegistryRead(ByVal KeyRegPath As String) As Object
        'anulamos la captación de errores
        On Error Resume Next
        ' Static keeps the variable between calls, but it is reset to Nothing at the end. A new
        ' WScript.Shell is created on every read.
        Static ShellObjet As Object
        ShellObjet = CreateObject("WScript.Shell")
        ' RegRead takes a full path such as HKCU\Software\Key\Value, and a trailing backslash
        ' reads the key's default value. On any failure the function returns Nothing.
        RegistryRead = ShellObjet.RegRead(KeyRegPath)
        ShellObjet = Nothing
    End Function
End Module
