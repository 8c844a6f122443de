' Stand-in for the Windows shell's Shell.Application object (Shell32), a host program that this
' machine can't have. Each member writes one line to standard output naming the action and its
' argument.
Imports System.Runtime.InteropServices

Namespace Shell32

    <ProgId("Shell.Application")>
    Public Class Shell

        Public Sub CascadeWindows()
            Console.WriteLine("shell CascadeWindows")
        End Sub

        Public Sub ControlPanelItem(ByVal bstrDir As String)
            Console.WriteLine("shell ControlPanelItem " & bstrDir)
        End Sub

        Public Sub EjectPC()
            Console.WriteLine("shell EjectPC")
        End Sub

        ''' <summary>
        ''' A ShellSpecialFolderConstants number, which the real Explore opens as that special
        ''' folder, is only written out here as its digits.
        ''' </summary>
        Public Sub Explore(ByVal vDir As Object)
            Console.WriteLine("shell Explore " & CStr(vDir))
        End Sub

        Public Sub FileRun()
            Console.WriteLine("shell FileRun")
        End Sub

        Public Sub FindComputer()
            Console.WriteLine("shell FindComputer")
        End Sub

        Public Sub FindFiles()
            Console.WriteLine("shell FindFiles")
        End Sub

        Public Sub Help()
            Console.WriteLine("shell Help")
        End Sub

        Public Sub MinimizeAll()
            Console.WriteLine("shell MinimizeAll")
        End Sub

        Public Sub SetTime()
            Console.WriteLine("shell SetTime")
        End Sub

        Public Sub ShutdownWindows()
            Console.WriteLine("shell ShutdownWindows")
        End Sub

        Public Sub Suspend()
            Console.WriteLine("shell Suspend")
        End Sub

        Public Sub TileHorizontally()
            Console.WriteLine("shell TileHorizontally")
        End Sub

        Public Sub TileVertically()
            Console.WriteLine("shell TileVertically")
        End Sub

        Public Sub TrayProperties()
            Console.WriteLine("shell TrayProperties")
        End Sub

        Public Sub UndoMinimizeALL()
            Console.WriteLine("shell UndoMinimizeALL")
        End Sub

        Public Sub Windows()
            Console.WriteLine("shell Windows")
        End Sub

    End Class

End Namespace
