Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class ScreenSaverFormWMP
    Inherits System.Windows.Forms.Form

    Private isActive As Boolean = False
    Private mouseLocation As Point
    Private intCurrentMovie As Integer
    Private strCurrentMovieURL As String

    ' constructors
    Public Sub New()
        ' initialize the form's components
        InitializeComponent()

        ' main form-load stuff
        SetupScreenSaver()
    End Sub

    Private Sub SetupScreenSaver()
        ' control mouse clicks, key presses to shut down the app
        Me.Capture = True
        ' KeyPreview lets the form see key presses before any focused child control does.
        Me.KeyPreview = True
        Cursor.Hide()

        ' preparing the form
        Me.Bounds = Screen.PrimaryScreen.Bounds
        Me.WindowState = FormWindowState.Maximized
        Me.ShowInTaskbar = False

        ' setup the rest of the startup params
        intCurrentMovie = -1
        ' The logo takes 66% of the form and is offset by half the remaining 33% as a margin. For
        ' example, a height of 1080 gives Top 178 and Height 713.
        picIcon.Top = CInt(Me.Height * 0.33 / 2)
        picIcon.Left = CInt(Me.Width * 0.33 / 2)

        picIcon.Width = CInt(Me.Width * 0.66)
        picIcon.Height = CInt(Me.Height * 0.66)

        ' The player stays hidden until the Playing state has sized it.
        wmpMovieControl.Visible = False

        ' control the wmp player: hide all the controls 
        wmpMovieControl.uiMode = "none"
        wmpMovieControl.stretchToFit = False
        ' Playback starts only from the explicit play call in PlayNextMovie.
        wmpMovieControl.settings.autoStart = False

        ' start the loading process
        tmrPlayNextMovie.Enabled = True
    End Sub

    Private Sub ScreenSaverForm_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseMove
        ' The first move event only records where the mouse is, so the event raised when the form
        ' appears does not close it. Both this handler and the player's share this baseline.
        If Not isActive Then
            mouseLocation = Control.MousePosition
            isActive = True
        Else
            ' if the mouse is moved far enough, shutdown
            ' I'm using 10, so the user can move farther without triggering shutdown
            ' Moving more than 10 pixels from the baseline on either axis closes the screen saver.
            If Math.Abs(Control.MousePosition.X - mouseLocation.X) > 10 OrElse _
                    Math.Abs(Control.MousePosition.Y - mouseLocation.Y) > 10 Then
                Shutdown()
            End If
        End If
    End Sub

    Private Sub ScreenSaverForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Shutdown()
    End Sub

    Private Sub ScreenSaverForm_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        Shutdown()
    End Sub

    Private Sub PlayNextMovie()

        Try

            ' check to see if any movies were defined
            If My.Settings.Playlist Is Nothing Then
                lblMessage.Text = "No movies in the playlist!"
                Me.Refresh()
                Return
            End If

            ' there's at least one movie, let's figure how many we have
            If My.Settings.Playlist.Count > 0 Then

                ' playing next movie
                intCurrentMovie += 1

                ' we need to play the first movie if we just played the last
                If intCurrentMovie >= My.Settings.Playlist.Count Then intCurrentMovie = 0

                ' getting the filenames
                strCurrentMovieURL = My.Settings.Playlist(intCurrentMovie)

                ' loading filename
                lblMessage.Text = "Loading " + strCurrentMovieURL + "..."
                Me.Refresh()

                ' checking the extension
                If strCurrentMovieURL.EndsWith("wmv", StringComparison.OrdinalIgnoreCase) Then
                    ' Windows Media Player control
                    wmpMovieControl.URL = strCurrentMovieURL
                    wmpMovieControl.Ctlcontrols.previous()
                    wmpMovieControl.Ctlcontrols.play()
                Else
                    ' can't play the movie properly
                    lblMessage.Text = "Can't play " + strCurrentMovieURL + " - QuickTime is not installed!"
                    Me.Refresh()
                    ' A file without the wmv ending is skipped. The timer moves on to the next
                    ' entry, and a playlist with no wmv files keeps cycling messages.
                    tmrPlayNextMovie.Enabled = True
                End If
            Else
                ' no movies, no cookies
                lblMessage.Text = "No movies in the playlist!"
                Me.Refresh()
            End If

        Catch exp As Exception
            lblMessage.Text = "There's a problem with the screen saver: " + exp.Message
            Me.Refresh()
        End Try

    End Sub

    ' events
    Private Sub wmpMovieControl_KeyDownEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_KeyDownEvent) Handles wmpMovieControl.KeyDownEvent
        Shutdown()
    End Sub

    Private Sub wmpMovieControl_MouseDownEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MouseDownEvent) Handles wmpMovieControl.MouseDownEvent
        Shutdown()
    End Sub

    Private Sub wmpMovieControl_MouseMoveEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MouseMoveEvent) Handles wmpMovieControl.MouseMoveEvent
        If Not isActive Then
            mouseLocation = Control.MousePosition
            isActive = True
        Else
            ' if the mouse is moved far enough, shutdown
            ' I'm using 10, so the user can move farther without triggering shutdown
            If Math.Abs(Control.MousePosition.X - mouseLocation.X) > 10 OrElse _
                    Math.Abs(Control.MousePosition.Y - mouseLocation.Y) > 10 Then
                Shutdown()
            End If
        End If
    End Sub

    Private Sub wmpMovieControl_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles wmpMovieControl.PlayStateChange

        ' WMP play state 8 is MediaEnded and 3 is Playing, so this branch runs after each clip
        ' finishes.
        If e.newState = 8 Then
            ' stopped playing video
            Try
                pnlLoading.Visible = True
                pnlLoading.BringToFront()
                lblMessage.Text = "Loading..."
                Me.Refresh()

                If wmpMovieControl.Visible Then
                    wmpMovieControl.Visible = False
                End If

            Finally
                ' The tick handler turns the timer off, so it must be turned back on here or no
                ' further clip would ever load.
                tmrPlayNextMovie.Enabled = True
            End Try

        ElseIf e.newState = 3 Then
            ' started playing
            Try
                ' A clip that fits is shown at its own size and centred. For example, 1280x720 on
                ' a 1920x1080 screen gives Top 180 and Left 320. A larger clip gets a full-screen
                ' control instead.
                If wmpMovieControl.currentMedia.imageSourceWidth <= Me.Width And wmpMovieControl.currentMedia.imageSourceHeight <= Me.Height Then
                    wmpMovieControl.Width = wmpMovieControl.currentMedia.imageSourceWidth
                    wmpMovieControl.Height = wmpMovieControl.currentMedia.imageSourceHeight

                    wmpMovieControl.Top = CInt((Me.Height - wmpMovieControl.Height) / 2)
                    wmpMovieControl.Left = CInt((Me.Width - wmpMovieControl.Width) / 2)
                Else
                    wmpMovieControl.Width = Me.Width
                    wmpMovieControl.Height = Me.Height

                    wmpMovieControl.Top = 0
                    wmpMovieControl.Left = 0
                End If

                wmpMovieControl.Visible = True
                wmpMovieControl.BringToFront()
            Finally
                ' The loading panel is hidden even if sizing the player throws.
                pnlLoading.Visible = False
            End Try
        End If

    End Sub

    Private Sub tmrPlayNextMovie_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPlayNextMovie.Tick
        ' Turning the timer off first means each tick starts one clip. Only a finished clip or a
        ' skipped file turns it back on; an empty playlist or an error leaves the message on
        ' screen.
        tmrPlayNextMovie.Enabled = False
        Me.PlayNextMovie()
    End Sub

    Private Sub Shutdown()
        Try
            pnlLoading.Visible = True
            pnlLoading.BringToFront()
            lblMessage.Text = "Stopping..."
            Me.Refresh()

            If wmpMovieControl.Visible Then
                wmpMovieControl.Ctlcontrols.stop()
                wmpMovieControl.URL = ""
                wmpMovieControl.Visible = False
            End If
        Finally
            ' Close runs even if stopping the player throws.
            Me.Close()
        End Try
    End Sub

End Class
