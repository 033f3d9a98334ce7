<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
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
        Me.gbxPlaylist = New System.Windows.Forms.GroupBox
        Me.btnMovePlaylistEntryDown = New System.Windows.Forms.Button
        Me.btnMovePlaylistEntryUp = New System.Windows.Forms.Button
        Me.btnRemovePlaylistEntry = New System.Windows.Forms.Button
        Me.btnAddPlaylistEntry = New System.Windows.Forms.Button
        Me.lstPlaylist = New System.Windows.Forms.ListBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.dlgSelectMovie = New System.Windows.Forms.OpenFileDialog
        Me.lblQTWarning = New System.Windows.Forms.Label
        Me.lblWMPWarning = New System.Windows.Forms.Label
        Me.gbxPlaylist.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxPlaylist
        '
        Me.gbxPlaylist.Controls.Add(Me.btnMovePlaylistEntryDown)
        Me.gbxPlaylist.Controls.Add(Me.btnMovePlaylistEntryUp)
        Me.gbxPlaylist.Controls.Add(Me.btnRemovePlaylistEntry)
        Me.gbxPlaylist.Controls.Add(Me.btnAddPlaylistEntry)
        Me.gbxPlaylist.Controls.Add(Me.lstPlaylist)
        Me.gbxPlaylist.Location = New System.Drawing.Point(12, 12)
        Me.gbxPlaylist.Name = "gbxPlaylist"
        Me.gbxPlaylist.Size = New System.Drawing.Size(356, 243)
        Me.gbxPlaylist.TabIndex = 0
        Me.gbxPlaylist.TabStop = False
        Me.gbxPlaylist.Text = "Movie Playlist"
        '
        'btnMovePlaylistEntryDown
        '
        Me.btnMovePlaylistEntryDown.Enabled = False
        Me.btnMovePlaylistEntryDown.Location = New System.Drawing.Point(6, 198)
        Me.btnMovePlaylistEntryDown.Name = "btnMovePlaylistEntryDown"
        Me.btnMovePlaylistEntryDown.Size = New System.Drawing.Size(81, 32)
        Me.btnMovePlaylistEntryDown.TabIndex = 4
        Me.btnMovePlaylistEntryDown.Text = "Move &Down"
        Me.btnMovePlaylistEntryDown.UseVisualStyleBackColor = True
        '
        'btnMovePlaylistEntryUp
        '
        Me.btnMovePlaylistEntryUp.Enabled = False
        Me.btnMovePlaylistEntryUp.Location = New System.Drawing.Point(93, 198)
        Me.btnMovePlaylistEntryUp.Name = "btnMovePlaylistEntryUp"
        Me.btnMovePlaylistEntryUp.Size = New System.Drawing.Size(81, 32)
        Me.btnMovePlaylistEntryUp.TabIndex = 3
        Me.btnMovePlaylistEntryUp.Text = "Move &Up"
        Me.btnMovePlaylistEntryUp.UseVisualStyleBackColor = True
        '
        'btnRemovePlaylistEntry
        '
        Me.btnRemovePlaylistEntry.Enabled = False
        Me.btnRemovePlaylistEntry.Location = New System.Drawing.Point(180, 198)
        Me.btnRemovePlaylistEntry.Name = "btnRemovePlaylistEntry"
        Me.btnRemovePlaylistEntry.Size = New System.Drawing.Size(81, 32)
        Me.btnRemovePlaylistEntry.TabIndex = 2
        Me.btnRemovePlaylistEntry.Text = "&Remove"
        Me.btnRemovePlaylistEntry.UseVisualStyleBackColor = True
        '
        'btnAddPlaylistEntry
        '
        Me.btnAddPlaylistEntry.Location = New System.Drawing.Point(267, 198)
        Me.btnAddPlaylistEntry.Name = "btnAddPlaylistEntry"
        Me.btnAddPlaylistEntry.Size = New System.Drawing.Size(81, 32)
        Me.btnAddPlaylistEntry.TabIndex = 1
        Me.btnAddPlaylistEntry.Text = "&Add"
        Me.btnAddPlaylistEntry.UseVisualStyleBackColor = True
        '
        'lstPlaylist
        '
        Me.lstPlaylist.FormattingEnabled = True
        Me.lstPlaylist.Location = New System.Drawing.Point(6, 19)
        Me.lstPlaylist.Name = "lstPlaylist"
        Me.lstPlaylist.Size = New System.Drawing.Size(342, 173)
        Me.lstPlaylist.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(192, 265)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(279, 265)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(81, 32)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(18, 265)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(81, 32)
        Me.btnAbout.TabIndex = 5
        Me.btnAbout.Text = "&About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'dlgSelectMovie
        '
        Me.dlgSelectMovie.DefaultExt = "mov"
        Me.dlgSelectMovie.Filter = "QuickTime files (*.mov)|*.mov|MPEG files (*.mpeg;*.mpg)|*.mpg;*.mpeg|Windows Medi" & _
            "a Player files (*.wmv)|*.wmv|All files (*.*)|*.*"
        Me.dlgSelectMovie.Multiselect = True
        Me.dlgSelectMovie.Title = "Select Movie File(s)"
        '
        'lblQTWarning
        '
        Me.lblQTWarning.ForeColor = System.Drawing.Color.Red
        Me.lblQTWarning.Location = New System.Drawing.Point(15, 309)
        Me.lblQTWarning.Name = "lblQTWarning"
        Me.lblQTWarning.Size = New System.Drawing.Size(345, 43)
        Me.lblQTWarning.TabIndex = 6
        Me.lblQTWarning.Text = "QuickTime is not installed on your PC.  You can still add QuickTime movies or MPE" & _
            "G movies to your playlist, but they will not be shown in the screen saver when i" & _
            "t is running."
        '
        'lblWMPWarning
        '
        Me.lblWMPWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWMPWarning.Location = New System.Drawing.Point(15, 361)
        Me.lblWMPWarning.Name = "lblWMPWarning"
        Me.lblWMPWarning.Size = New System.Drawing.Size(345, 43)
        Me.lblWMPWarning.TabIndex = 7
        Me.lblWMPWarning.Text = "Windows Media Player is not installed on your PC.  You can still add Windows Medi" & _
            "a Videos to your playlist, but they will not be shown in the screen saver when i" & _
            "t is running."
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(382, 304)
        Me.Controls.Add(Me.lblWMPWarning)
        Me.Controls.Add(Me.lblQTWarning)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbxPlaylist)
        Me.Name = "OptionsForm"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Screen Saver Settings"
        Me.gbxPlaylist.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxPlaylist As System.Windows.Forms.GroupBox
    Friend WithEvents btnMovePlaylistEntryDown As System.Windows.Forms.Button
    Friend WithEvents btnMovePlaylistEntryUp As System.Windows.Forms.Button
    Friend WithEvents btnRemovePlaylistEntry As System.Windows.Forms.Button
    Friend WithEvents btnAddPlaylistEntry As System.Windows.Forms.Button
    Friend WithEvents lstPlaylist As System.Windows.Forms.ListBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dlgSelectMovie As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblQTWarning As System.Windows.Forms.Label
    Friend WithEvents lblWMPWarning As System.Windows.Forms.Label
End Class
