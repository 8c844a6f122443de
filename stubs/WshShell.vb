' Stand-in for Windows Script Host's WScript.Shell object, which this machine can't have.
' SpecialFolders gives the folder an index stands for through Environment.GetFolderPath; a
' shortcut's Save only writes one line to standard output naming the link and its target, since
' Windows shortcuts are the shell's.
Imports System.Runtime.InteropServices

Namespace IWshRuntimeLibrary

    <ProgId("WScript.Shell")>
    Public Class WshShell

        Public Function SpecialFolders(ByVal Index As Object) As String
            ' A folder name such as "Desktop", which the real SpecialFolders accepts, fails CInt
            ' here with an InvalidCastException.
            Select Case CInt(Index)
                Case 0 : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonDesktopDirectory)
                Case 1 : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonStartMenu)
                Case 2 : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonPrograms)
                Case 3 : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonStartup)
                Case 4 : Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                Case 5 : Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                Case 6 : Return Environment.GetFolderPath(Environment.SpecialFolder.PrinterShortcuts)
                Case 7 : Return Environment.GetFolderPath(Environment.SpecialFolder.Templates)
                Case 8 : Return Environment.GetFolderPath(Environment.SpecialFolder.Fonts)
                Case 9 : Return Environment.GetFolderPath(Environment.SpecialFolder.NetworkShortcuts)
                Case 11 : Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
                Case 14 : Return Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                Case 15 : Return Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                Case 16 : Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                Case 17 : Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                Case Else : Return ""
            End Select
        End Function

        Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
            Return New WshShortcut(PathLink)
        End Function

    End Class

    Public Class WshShortcut

        Private ReadOnly PathLink As String

        Public Property TargetPath As String
        Public Property WindowStyle As Integer
        Public Property IconLocation As String
        Public Property Description As String
        Public Property WorkingDirectory As String

        Friend Sub New(ByVal PathLink As String)
            Me.PathLink = PathLink
        End Sub

        Public Sub Save()
            Console.WriteLine("shortcut " & PathLink & " -> " & TargetPath)
        End Sub

    End Class

End Namespace
