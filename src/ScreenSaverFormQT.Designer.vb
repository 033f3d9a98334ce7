<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScreenSaverFormQT
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenSaverFormQT))
        Me.qtMovieControl = New AxQTOControlLib.AxQTControl
        Me.pnlLoading = New System.Windows.Forms.Panel
        Me.lblMessage = New System.Windows.Forms.Label
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.tmrPlayNextMovie = New System.Windows.Forms.Timer(Me.components)
        CType(Me.qtMovieControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLoading.SuspendLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qtMovieControl
        '
        Me.qtMovieControl.Enabled = True
        Me.qtMovieControl.Location = New System.Drawing.Point(0, 0)
        Me.qtMovieControl.Name = "qtMovieControl"
        Me.qtMovieControl.OcxState = CType(resources.GetObject("qtMovieControl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.qtMovieControl.Size = New System.Drawing.Size(472, 459)
        Me.qtMovieControl.TabIndex = 6
        '
        'pnlLoading
        '
        Me.pnlLoading.Controls.Add(Me.lblMessage)
        Me.pnlLoading.Controls.Add(Me.picIcon)
        Me.pnlLoading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLoading.Location = New System.Drawing.Point(0, 0)
        Me.pnlLoading.Name = "pnlLoading"
        Me.pnlLoading.Size = New System.Drawing.Size(472, 459)
        Me.pnlLoading.TabIndex = 12
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoEllipsis = True
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.White
        Me.lblMessage.Location = New System.Drawing.Point(0, 378)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(472, 22)
        Me.lblMessage.TabIndex = 13
        Me.lblMessage.Text = "Loading..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.UseMnemonic = False
        '
        'picIcon
        '
        Me.picIcon.Image = My.Resources.Resources.halo_3_icon
        Me.picIcon.Location = New System.Drawing.Point(57, 61)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(354, 314)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIcon.TabIndex = 11
        Me.picIcon.TabStop = False
        '
        'tmrPlayNextMovie
        '
        '
        'ScreenSaverFormQT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(472, 459)
        Me.Controls.Add(Me.pnlLoading)
        Me.Controls.Add(Me.qtMovieControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ScreenSaverFormQT"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.qtMovieControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLoading.ResumeLayout(False)
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents qtMovieControl As AxQTOControlLib.AxQTControl
    Friend WithEvents pnlLoading As System.Windows.Forms.Panel
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents tmrPlayNextMovie As System.Windows.Forms.Timer
    Friend WithEvents lblMessage As System.Windows.Forms.Label

End Class
