<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppJuego
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppJuego))
        Me.IntervaloJuego = New System.Windows.Forms.Timer(Me.components)
        Me.ImgPorComenzar = New System.Windows.Forms.PictureBox()
        Me.ImgGanaste = New System.Windows.Forms.PictureBox()
        Me.ImgGameOver = New System.Windows.Forms.PictureBox()
        Me.ImgDisparoEnemigo = New System.Windows.Forms.PictureBox()
        Me.ImgDisparo = New System.Windows.Forms.PictureBox()
        Me.ImgEnemigo2 = New System.Windows.Forms.PictureBox()
        Me.ImgEnemigo1 = New System.Windows.Forms.PictureBox()
        Me.ImgNave = New System.Windows.Forms.PictureBox()
        Me.ImgPantallaInicio = New System.Windows.Forms.PictureBox()
        Me.ImgFondo = New System.Windows.Forms.PictureBox()
        Me.LinkPellenoSoftware = New System.Windows.Forms.Label()
        Me.SonidoColision = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoGanaste = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoColisionCuetes = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoDisparo = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoColisionNave = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoFinJuego = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoMusicaJuego = New AxWMPLib.AxWindowsMediaPlayer()
        Me.SonidoComienzo = New AxWMPLib.AxWindowsMediaPlayer()
        Me.TiempoAcercarEnemigo = New System.Windows.Forms.Timer(Me.components)
        Me.ZonaJuego = New System.Windows.Forms.PictureBox()
        CType(Me.ImgPorComenzar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgGanaste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgGameOver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgDisparoEnemigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgDisparo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgEnemigo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgEnemigo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgNave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgPantallaInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgFondo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoColision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoGanaste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoColisionCuetes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoDisparo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoColisionNave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoFinJuego, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoMusicaJuego, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SonidoComienzo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZonaJuego, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IntervaloJuego
        '
        Me.IntervaloJuego.Interval = 1
        '
        'ImgPorComenzar
        '
        Me.ImgPorComenzar.Image = My.Resources.Resources.Comienzo1
        Me.ImgPorComenzar.Location = New System.Drawing.Point(345, 568)
        Me.ImgPorComenzar.Name = "ImgPorComenzar"
        Me.ImgPorComenzar.Size = New System.Drawing.Size(31, 29)
        Me.ImgPorComenzar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgPorComenzar.TabIndex = 10
        Me.ImgPorComenzar.TabStop = False
        Me.ImgPorComenzar.Visible = False
        '
        'ImgGanaste
        '
        Me.ImgGanaste.Image = My.Resources.Resources.Ganaste
        Me.ImgGanaste.Location = New System.Drawing.Point(308, 568)
        Me.ImgGanaste.Name = "ImgGanaste"
        Me.ImgGanaste.Size = New System.Drawing.Size(31, 29)
        Me.ImgGanaste.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgGanaste.TabIndex = 9
        Me.ImgGanaste.TabStop = False
        Me.ImgGanaste.Visible = False
        '
        'ImgGameOver
        '
        Me.ImgGameOver.Image = My.Resources.Resources.GameOver
        Me.ImgGameOver.Location = New System.Drawing.Point(271, 568)
        Me.ImgGameOver.Name = "ImgGameOver"
        Me.ImgGameOver.Size = New System.Drawing.Size(31, 29)
        Me.ImgGameOver.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgGameOver.TabIndex = 8
        Me.ImgGameOver.TabStop = False
        Me.ImgGameOver.Visible = False
        '
        'ImgDisparoEnemigo
        '
        Me.ImgDisparoEnemigo.Image = My.Resources.Resources.DisparosEnemigo
        Me.ImgDisparoEnemigo.Location = New System.Drawing.Point(234, 568)
        Me.ImgDisparoEnemigo.Name = "ImgDisparoEnemigo"
        Me.ImgDisparoEnemigo.Size = New System.Drawing.Size(31, 29)
        Me.ImgDisparoEnemigo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgDisparoEnemigo.TabIndex = 7
        Me.ImgDisparoEnemigo.TabStop = False
        Me.ImgDisparoEnemigo.Visible = False
        '
        'ImgDisparo
        '
        Me.ImgDisparo.Image = My.Resources.Resources.Disparos
        Me.ImgDisparo.Location = New System.Drawing.Point(197, 568)
        Me.ImgDisparo.Name = "ImgDisparo"
        Me.ImgDisparo.Size = New System.Drawing.Size(31, 29)
        Me.ImgDisparo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgDisparo.TabIndex = 6
        Me.ImgDisparo.TabStop = False
        Me.ImgDisparo.Visible = False
        '
        'ImgEnemigo2
        '
        Me.ImgEnemigo2.Image = My.Resources.Resources.Android2
        Me.ImgEnemigo2.Location = New System.Drawing.Point(160, 568)
        Me.ImgEnemigo2.Name = "ImgEnemigo2"
        Me.ImgEnemigo2.Size = New System.Drawing.Size(31, 29)
        Me.ImgEnemigo2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgEnemigo2.TabIndex = 5
        Me.ImgEnemigo2.TabStop = False
        Me.ImgEnemigo2.Visible = False
        '
        'ImgEnemigo1
        '
        Me.ImgEnemigo1.Image = My.Resources.Resources.Android1
        Me.ImgEnemigo1.Location = New System.Drawing.Point(123, 568)
        Me.ImgEnemigo1.Name = "ImgEnemigo1"
        Me.ImgEnemigo1.Size = New System.Drawing.Size(31, 29)
        Me.ImgEnemigo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgEnemigo1.TabIndex = 4
        Me.ImgEnemigo1.TabStop = False
        Me.ImgEnemigo1.Visible = False
        '
        'ImgNave
        '
        Me.ImgNave.Image = My.Resources.Resources.Nave
        Me.ImgNave.Location = New System.Drawing.Point(86, 568)
        Me.ImgNave.Name = "ImgNave"
        Me.ImgNave.Size = New System.Drawing.Size(31, 29)
        Me.ImgNave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgNave.TabIndex = 3
        Me.ImgNave.TabStop = False
        Me.ImgNave.Visible = False
        '
        'ImgPantallaInicio
        '
        Me.ImgPantallaInicio.Image = My.Resources.Resources.Comienzo
        Me.ImgPantallaInicio.Location = New System.Drawing.Point(49, 568)
        Me.ImgPantallaInicio.Name = "ImgPantallaInicio"
        Me.ImgPantallaInicio.Size = New System.Drawing.Size(31, 29)
        Me.ImgPantallaInicio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgPantallaInicio.TabIndex = 2
        Me.ImgPantallaInicio.TabStop = False
        Me.ImgPantallaInicio.Visible = False
        '
        'ImgFondo
        '
        Me.ImgFondo.Image = My.Resources.Resources.Fondo
        Me.ImgFondo.Location = New System.Drawing.Point(12, 568)
        Me.ImgFondo.Name = "ImgFondo"
        Me.ImgFondo.Size = New System.Drawing.Size(31, 29)
        Me.ImgFondo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgFondo.TabIndex = 1
        Me.ImgFondo.TabStop = False
        Me.ImgFondo.Visible = False
        '
        'LinkPellenoSoftware
        '
        Me.LinkPellenoSoftware.AutoSize = True
        Me.LinkPellenoSoftware.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkPellenoSoftware.Font = New System.Drawing.Font("Segoe Script", 26.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkPellenoSoftware.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LinkPellenoSoftware.Location = New System.Drawing.Point(546, 604)
        Me.LinkPellenoSoftware.Name = "LinkPellenoSoftware"
        Me.LinkPellenoSoftware.Size = New System.Drawing.Size(253, 57)
        Me.LinkPellenoSoftware.TabIndex = 19
        Me.LinkPellenoSoftware.Text = "Pelleno Software"
        Me.LinkPellenoSoftware.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SonidoColision
        '
        Me.SonidoColision.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoColision.Enabled = True
        Me.SonidoColision.Location = New System.Drawing.Point(398, 604)
        Me.SonidoColision.Name = "SonidoColision"
        Me.SonidoColision.OcxState = CType(resources.GetObject("SonidoColision.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoColision.Size = New System.Drawing.Size(48, 45)
        Me.SonidoColision.TabIndex = 18
        Me.SonidoColision.Visible = False
        '
        'SonidoGanaste
        '
        Me.SonidoGanaste.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoGanaste.Enabled = True
        Me.SonidoGanaste.Location = New System.Drawing.Point(344, 604)
        Me.SonidoGanaste.Name = "SonidoGanaste"
        Me.SonidoGanaste.OcxState = CType(resources.GetObject("SonidoGanaste.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoGanaste.Size = New System.Drawing.Size(48, 45)
        Me.SonidoGanaste.TabIndex = 17
        Me.SonidoGanaste.Visible = False
        '
        'SonidoColisionCuetes
        '
        Me.SonidoColisionCuetes.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoColisionCuetes.Enabled = True
        Me.SonidoColisionCuetes.Location = New System.Drawing.Point(287, 603)
        Me.SonidoColisionCuetes.Name = "SonidoColisionCuetes"
        Me.SonidoColisionCuetes.OcxState = CType(resources.GetObject("SonidoColisionCuetes.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoColisionCuetes.Size = New System.Drawing.Size(48, 45)
        Me.SonidoColisionCuetes.TabIndex = 16
        Me.SonidoColisionCuetes.Visible = False
        '
        'SonidoDisparo
        '
        Me.SonidoDisparo.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoDisparo.Enabled = True
        Me.SonidoDisparo.Location = New System.Drawing.Point(227, 603)
        Me.SonidoDisparo.Name = "SonidoDisparo"
        Me.SonidoDisparo.OcxState = CType(resources.GetObject("SonidoDisparo.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoDisparo.Size = New System.Drawing.Size(48, 45)
        Me.SonidoDisparo.TabIndex = 15
        Me.SonidoDisparo.Visible = False
        '
        'SonidoColisionNave
        '
        Me.SonidoColisionNave.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoColisionNave.Enabled = True
        Me.SonidoColisionNave.Location = New System.Drawing.Point(173, 604)
        Me.SonidoColisionNave.Name = "SonidoColisionNave"
        Me.SonidoColisionNave.OcxState = CType(resources.GetObject("SonidoColisionNave.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoColisionNave.Size = New System.Drawing.Size(48, 45)
        Me.SonidoColisionNave.TabIndex = 14
        Me.SonidoColisionNave.Visible = False
        '
        'SonidoFinJuego
        '
        Me.SonidoFinJuego.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoFinJuego.Enabled = True
        Me.SonidoFinJuego.Location = New System.Drawing.Point(119, 604)
        Me.SonidoFinJuego.Name = "SonidoFinJuego"
        Me.SonidoFinJuego.OcxState = CType(resources.GetObject("SonidoFinJuego.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoFinJuego.Size = New System.Drawing.Size(48, 45)
        Me.SonidoFinJuego.TabIndex = 13
        Me.SonidoFinJuego.Visible = False
        '
        'SonidoMusicaJuego
        '
        Me.SonidoMusicaJuego.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoMusicaJuego.Enabled = True
        Me.SonidoMusicaJuego.Location = New System.Drawing.Point(65, 604)
        Me.SonidoMusicaJuego.Name = "SonidoMusicaJuego"
        Me.SonidoMusicaJuego.OcxState = CType(resources.GetObject("SonidoMusicaJuego.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoMusicaJuego.Size = New System.Drawing.Size(48, 45)
        Me.SonidoMusicaJuego.TabIndex = 12
        Me.SonidoMusicaJuego.Visible = False
        '
        'SonidoComienzo
        '
        Me.SonidoComienzo.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.SonidoComienzo.Enabled = True
        Me.SonidoComienzo.Location = New System.Drawing.Point(11, 603)
        Me.SonidoComienzo.Name = "SonidoComienzo"
        Me.SonidoComienzo.OcxState = CType(resources.GetObject("SonidoComienzo.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SonidoComienzo.Size = New System.Drawing.Size(48, 45)
        Me.SonidoComienzo.TabIndex = 11
        Me.SonidoComienzo.Visible = False
        '
        'ZonaJuego
        '
        Me.ZonaJuego.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.ZonaJuego.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ZonaJuego.Location = New System.Drawing.Point(3, 6)
        Me.ZonaJuego.Name = "ZonaJuego"
        Me.ZonaJuego.Size = New System.Drawing.Size(800, 600)
        Me.ZonaJuego.TabIndex = 20
        Me.ZonaJuego.TabStop = False
        '
        'AppJuego
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(799, 661)
        Me.Controls.Add(Me.ZonaJuego)
        Me.Controls.Add(Me.LinkPellenoSoftware)
        Me.Controls.Add(Me.SonidoColision)
        Me.Controls.Add(Me.SonidoGanaste)
        Me.Controls.Add(Me.SonidoColisionCuetes)
        Me.Controls.Add(Me.SonidoDisparo)
        Me.Controls.Add(Me.SonidoColisionNave)
        Me.Controls.Add(Me.SonidoFinJuego)
        Me.Controls.Add(Me.SonidoMusicaJuego)
        Me.Controls.Add(Me.SonidoComienzo)
        Me.Controls.Add(Me.ImgPorComenzar)
        Me.Controls.Add(Me.ImgGanaste)
        Me.Controls.Add(Me.ImgGameOver)
        Me.Controls.Add(Me.ImgDisparoEnemigo)
        Me.Controls.Add(Me.ImgDisparo)
        Me.Controls.Add(Me.ImgEnemigo2)
        Me.Controls.Add(Me.ImgEnemigo1)
        Me.Controls.Add(Me.ImgNave)
        Me.Controls.Add(Me.ImgPantallaInicio)
        Me.Controls.Add(Me.ImgFondo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "AppJuego"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Androides Malvados"
        CType(Me.ImgPorComenzar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgGanaste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgGameOver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgDisparoEnemigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgDisparo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgEnemigo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgEnemigo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgNave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgPantallaInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgFondo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoColision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoGanaste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoColisionCuetes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoDisparo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoColisionNave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoFinJuego, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoMusicaJuego, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SonidoComienzo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZonaJuego, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImgFondo As PictureBox
    Friend WithEvents ImgPantallaInicio As PictureBox
    Friend WithEvents ImgNave As PictureBox
    Friend WithEvents ImgEnemigo1 As PictureBox
    Friend WithEvents ImgEnemigo2 As PictureBox
    Friend WithEvents ImgDisparo As PictureBox
    Friend WithEvents ImgDisparoEnemigo As PictureBox
    Friend WithEvents ImgGameOver As PictureBox
    Friend WithEvents ImgGanaste As PictureBox
    Friend WithEvents ImgPorComenzar As PictureBox
    Friend WithEvents SonidoComienzo As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoMusicaJuego As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoFinJuego As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoColisionNave As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoDisparo As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoColisionCuetes As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoGanaste As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents SonidoColision As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents LinkPellenoSoftware As Label
    Friend WithEvents IntervaloJuego As Timer
    Friend WithEvents TiempoAcercarEnemigo As Timer
    Private WithEvents ZonaJuego As PictureBox
End Class
