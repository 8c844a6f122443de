' Replacement for Microsoft's Scripting Runtime (Scripting.FileSystemObject), which this machine
' can't have: a small working one over System.IO with only the members MFS.vb calls. "\" and "/"
' both separate folders, as on Windows, and failures raise errors as the real one's do.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    Public Enum DriveTypeConst
        UnknownType = 0
        Removable = 1
        Fixed = 2
        Remote = 3
        CDRom = 4
        RamDisk = 5
    End Enum

    Public Enum SpecialFolderConst
        WindowsFolder = 0
        SystemFolder = 1
        TemporaryFolder = 2
    End Enum

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        ''' <summary>
        ''' The full path with "/" separators and no trailing separator, but for the root.
        ''' </summary>
        Private Shared Function Ruta(ByVal PathSpec As String) As String
            ' Paths come back with "/" separators in this stub, where the real FileSystemObject
            ' gives them with backslashes.
            Dim Completa As String = Path.GetFullPath(PathSpec.Replace("\"c, "/"c))
            If Completa.Length > 1 Then Completa = Completa.TrimEnd("/"c)
            Return Completa
        End Function

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return FileSpec <> "" AndAlso IO.File.Exists(Ruta(FileSpec))
        End Function

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return FolderSpec <> "" AndAlso Directory.Exists(Ruta(FolderSpec))
        End Function

        ''' <summary>
        ''' A bare drive letter such as "c" finds no drive in this stub, where the real DriveExists
        ''' accepts a drive letter alone.
        ''' </summary>
        Public Function DriveExists(ByVal DriveSpec As String) As Boolean
            Return Unidad(DriveSpec) IsNot Nothing
        End Function

        Private Shared Function Unidad(ByVal DriveSpec As String) As DriveInfo
            If DriveSpec = "" Then Return Nothing
            Dim Nombre As String = DriveSpec.Replace("\"c, "/"c)
            For Each Disco As DriveInfo In DriveInfo.GetDrives()
                If Disco.Name = Nombre OrElse Disco.Name = Nombre & "/" Then Return Disco
            Next
            Return Nothing
        End Function

        Public Function GetFile(ByVal FilePath As String) As File
            If Not FileExists(FilePath) Then Throw New FileNotFoundException("File not found", FilePath)
            Return New File(Ruta(FilePath))
        End Function

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            If Not FolderExists(FolderPath) Then Throw New DirectoryNotFoundException("Path not found: " & FolderPath)
            Return New Folder(Ruta(FolderPath))
        End Function

        Public Function GetDrive(ByVal DriveSpec As String) As Drive
            Dim Disco As DriveInfo = Unidad(DriveSpec)
            If Disco Is Nothing Then Throw New DriveNotFoundException("Device unavailable: " & DriveSpec)
            Return New Drive(Disco)
        End Function

        Public Function GetSpecialFolder(ByVal SpecialFolder As SpecialFolderConst) As Folder
            Select Case SpecialFolder
                Case SpecialFolderConst.WindowsFolder
                    Return New Folder(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
                Case SpecialFolderConst.SystemFolder
                    Return New Folder(Environment.SystemDirectory)
                Case Else
                    Return New Folder(Ruta(Path.GetTempPath()))
            End Select
        End Function

        Public Function CreateFolder(ByVal FolderPath As String) As Folder
            Dim Nueva As String = Ruta(FolderPath)
            If IO.File.Exists(Nueva) OrElse Directory.Exists(Nueva) Then Throw New IOException("File already exists: " & FolderPath)
            If Not Directory.Exists(Path.GetDirectoryName(Nueva)) Then Throw New DirectoryNotFoundException("Path not found: " & FolderPath)
            Directory.CreateDirectory(Nueva)
            Return New Folder(Nueva)
        End Function

        Public Function GetFileName(ByVal PathSpec As String) As String
            Return Path.GetFileName(PathSpec.Replace("\"c, "/"c).TrimEnd("/"c))
        End Function

        Public Function GetExtensionName(ByVal PathSpec As String) As String
            Return Path.GetExtension(GetFileName(PathSpec)).TrimStart("."c)
        End Function

        ''' <summary>
        ''' Force is ignored here and a wildcard in the name finds no file. The real DeleteFile
        ''' accepts wildcards in the last path part, and without Force it raises an error on
        ''' read-only files.
        ''' </summary>
        Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
            IO.File.Delete(GetFile(FileSpec).Path)
        End Sub

        ''' <summary>
        ''' Force is ignored here and wildcards find nothing. The real DeleteFolder accepts
        ''' wildcards in the last path part, and without Force it raises an error on read-only
        ''' folders.
        ''' </summary>
        Public Sub DeleteFolder(ByVal FolderSpec As String, Optional ByVal Force As Boolean = False)
            Directory.Delete(GetFolder(FolderSpec).Path, True)
        End Sub

    End Class

    ''' <summary>
    ''' What a file and a folder share: the path, the name (setting it renames), the parent folder
    ''' and the drive.
    ''' </summary>
    Public MustInherit Class Elemento

        Protected Ruta As String

        Friend Sub New(ByVal ElementPath As String)
            Ruta = ElementPath
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return Ruta
            End Get
        End Property

        Public Property Name As String
            Get
                Return IO.Path.GetFileName(Ruta)
            End Get
            Set(ByVal value As String)
                Dim Nueva As String = IO.Path.Combine(IO.Path.GetDirectoryName(Ruta), value)
                Mover(Ruta, Nueva)
                Ruta = Nueva
            End Set
        End Property

        Protected MustOverride Sub Mover(ByVal Origen As String, ByVal Destino As String)

        ''' <summary>
        ''' Nothing for the root folder.
        ''' </summary>
        Public ReadOnly Property ParentFolder As Folder
            Get
                Dim Padre As String = IO.Path.GetDirectoryName(Ruta)
                If Padre Is Nothing Then Return Nothing
                Return New Folder(Padre)
            End Get
        End Property

        Public ReadOnly Property Drive As Drive
            Get
                Return New Drive(New DriveInfo(IO.Path.GetPathRoot(Ruta)))
            End Get
        End Property

    End Class

    Public Class File
        Inherits Elemento

        Friend Sub New(ByVal FilePath As String)
            MyBase.New(FilePath)
        End Sub

        Protected Overrides Sub Mover(ByVal Origen As String, ByVal Destino As String)
            IO.File.Move(Origen, Destino)
        End Sub

    End Class

    Public Class Folder
        Inherits Elemento

        Friend Sub New(ByVal FolderPath As String)
            MyBase.New(FolderPath)
        End Sub

        Protected Overrides Sub Mover(ByVal Origen As String, ByVal Destino As String)
            Directory.Move(Origen, Destino)
        End Sub

        ''' <summary>
        ''' The bytes of every file in the folder and its sub-folders.
        ''' </summary>
        Public ReadOnly Property Size As Long
            Get
                Dim Total As Long = 0
                For Each Archivo As String In Directory.GetFiles(Ruta, "*", SearchOption.AllDirectories)
                    Total += New FileInfo(Archivo).Length
                Next
                Return Total
            End Get
        End Property

        Public ReadOnly Property Files As List(Of File)
            Get
                Return Directory.GetFiles(Ruta).Select(Function(Archivo) New File(Archivo)).ToList()
            End Get
        End Property

        Public ReadOnly Property SubFolders As List(Of Folder)
            Get
                Return Directory.GetDirectories(Ruta).Select(Function(Carpeta) New Folder(Carpeta)).ToList()
            End Get
        End Property

    End Class

    Public Class Drive

        Private ReadOnly Disco As DriveInfo

        Friend Sub New(ByVal Disco As DriveInfo)
            Me.Disco = Disco
        End Sub

        ''' <summary>
        ''' Gives DriveInfo.Name with its trailing separator, where the real Drive.Path gives only
        ''' the letter and colon, as "C:".
        ''' </summary>
        Public ReadOnly Property Path As String
            Get
                Return Disco.Name
            End Get
        End Property

        Public ReadOnly Property DriveType As DriveTypeConst
            Get
                Select Case Disco.DriveType
                    Case IO.DriveType.Removable : Return DriveTypeConst.Removable
                    Case IO.DriveType.Fixed : Return DriveTypeConst.Fixed
                    Case IO.DriveType.Network : Return DriveTypeConst.Remote
                    Case IO.DriveType.CDRom : Return DriveTypeConst.CDRom
                    Case IO.DriveType.Ram : Return DriveTypeConst.RamDisk
                    Case Else : Return DriveTypeConst.UnknownType
                End Select
            End Get
        End Property

    End Class

End Namespace
