' Chooses which form the screen saver runs as, based on the Windows screen-saver switch and on
' which media players can be created as COM objects. Startup first probes QuickTime and Windows
' Media Player and clears a flag for each one whose object cannot be created. It then maps /c, /p,
' /s or no argument to the options form, the preview form or one of three player-specific forms.
' On errors, or when no player is found, it falls back to an invisible form. OnCreateMainForm also
' names the invisible form as the main form.
Namespace My

Partial Class MyApplication

    ''' <summary>
    ''' Starts True; Startup sets it False only when creating the QuickTime check object throws, and
    ''' the form choice reads it.
    ''' </summary>
    Public IsQTInstalled As Boolean = True
    Public IsWMPInstalled As Boolean = True

    ''' <summary>
    ''' Several instances may run at once, and the application exits when whichever form ends up as
    ''' MainForm closes.
    ''' </summary>
    Public Sub New()
        MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = True
        Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = My.Forms.InvisibleForm
    End Sub

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        'Check for the installed apps
        Try
            ' Only whether creation succeeds matters, so the object is dropped at once.
            Dim QuickTime As Object = CreateObject("QuickTimeCheckObject.QuickTimeCheck")
            QuickTime = Nothing
        Catch ex As Exception
            IsQTInstalled = False
        End Try
        Try
            Dim WMP As Object = CreateObject("WMPlayer.OCX")
            WMP = Nothing
        Catch ex As Exception
            IsWMPInstalled = False
        End Try

        'Determine if an invalid command line parameter was passed and set mainform accordingly
        If e.CommandLine.Count > 0 Then

            ' Only the first two characters are compared after lowercasing and trimming, so "/S",
            ' "/s:123" and "/sx" all count as "/s".
            Dim Arg As String = Left(e.CommandLine.Item(0).ToLower(Globalization.CultureInfo.InvariantCulture).Trim, 2)

            'Determine what behavior to demonstrate
            Select Case Arg
                Case "/c" 'Configuration
                    Me.MainForm = My.Forms.OptionsForm
                Case "/p" 'Preview
                    Try
                        Me.MainForm = My.Forms.PreviewForm
                        If e.CommandLine.Count > 1 Then
                            ' The second argument is the preview window handle as a decimal
                            ' number; a non-numeric value makes CInt throw, and the catch then
                            ' uses the invisible form.
                            Dim IHwnd As Integer = CInt(e.CommandLine.Item(1).Trim)
                            Dim PreviewRectangle As Rectangle = WindowsAPIClass.GetWindowRect(IHwnd)

                            'Make the form a child window (GWL_STYLE, WS_CHILD) of the preview window
                            WindowsAPIClass.SetWindowLong(Me.MainForm.Handle, -16, WindowsAPIClass.GetWindowLongPtr(Me.MainForm.Handle, -16) Or &H40000000)
                            WindowsAPIClass.SetParent(Me.MainForm.Handle, New IntPtr(IHwnd))
                            ' A child's bounds are relative to its parent, so the form is placed at 0,0.
                            Me.MainForm.Bounds = New Rectangle(Point.Empty, PreviewRectangle.Size)
                        End If
                    Catch
                        Me.MainForm = My.Forms.InvisibleForm
                    End Try
                ' If both flags are set, the combined form is used; if only one is set, that
                ' player's form is used; if neither is set, a message is shown and the form is
                ' invisible.
                Case "/s" 'Execute full screen screen saver
                    'Determine which screensaver should be run
                    If IsQTInstalled = True And IsWMPInstalled = True Then
                        Me.MainForm = My.Forms.ScreenSaverFormBoth
                    Else
                        If IsQTInstalled = True And IsWMPInstalled = False Then
                            Me.MainForm = My.Forms.ScreenSaverFormQT
                        Else
                            If IsQTInstalled = False And IsWMPInstalled = True Then
                                Me.MainForm = My.Forms.ScreenSaverFormWMP
                            Else
                                MessageBox.Show("Neither QuickTime nor Windows Media Player are installed.  The screen saver needs at least one of these programs to be installed.")
                                Me.MainForm = My.Forms.InvisibleForm
                            End If
                        End If
                    End If

                Case Else
                    ' Reports only the trimmed two-character value, e.g. "/x" for "/xyz".
                    MessageBox.Show("Invalid command line argument :" & Arg, "Invalid Command Line Argument", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Me.MainForm = My.Forms.InvisibleForm
            End Select
        Else
            'Determine which screensaver should be run
            If IsQTInstalled = True And IsWMPInstalled = True Then
                Me.MainForm = My.Forms.ScreenSaverFormBoth
            Else
                If IsQTInstalled = True And IsWMPInstalled = False Then
                    Me.MainForm = My.Forms.ScreenSaverFormQT
                Else
                    If IsQTInstalled = False And IsWMPInstalled = True Then
                        Me.MainForm = My.Forms.ScreenSaverFormWMP
                    Else
                        MessageBox.Show("Neither QuickTime nor Windows Media Player are installed.  The screen saver needs at least one of these programs to be installed.")
                        Me.MainForm = My.Forms.InvisibleForm
                    End If
                End If
            End If

        End If
    End Sub
End Class

End Namespace
