' Stand-in for the Windows Media Player ActiveX control (AxWMPLib), a device and host program that
' this machine can't have. It plays nothing: play() and stop() write one line to standard output
' naming the action and the URL.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AxWMPLib

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property URL As String
        Public ReadOnly Property Ctlcontrols As WMPControls

        Public Sub New()
            Ctlcontrols = New WMPControls(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class WMPControls

        Private ReadOnly Reproductor As AxWindowsMediaPlayer

        Friend Sub New(ByVal Reproductor As AxWindowsMediaPlayer)
            Me.Reproductor = Reproductor
        End Sub

        Public Sub play()
            Console.WriteLine("play " & Reproductor.URL)
        End Sub

        Public Sub [stop]()
            Console.WriteLine("stop " & Reproductor.URL)
        End Sub

    End Class

End Namespace
