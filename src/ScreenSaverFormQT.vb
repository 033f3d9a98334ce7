''' <summary>
''' Runs a full-screen screen saver that plays the movies in the settings playlist one after another
''' through a QuickTime control. A timer drives playback: each tick turns the timer off and calls
''' PlayNextMovie, which advances the shared index, loads and sizes the movie and starts it. The
''' movie-end event shows the loading panel again and turns the timer back on, so the cycle repeats.
''' Any key, any mouse click, or a mouse move of more than 10 pixels calls Shutdown, whether on the
''' form or on the movie control; Shutdown stops the movie and closes the form.
''' </summary>
Public Class ScreenSaverFormQT
    ''' <summary>
    ''' Stays False until the first mouse move, which only records the baseline position; later
    ''' moves are measured against that baseline.
    ''' </summary>
    Private isActive As Boolean = False
    Private mouseLocation As Point

    Private intCurrentMovie As Integer
    Private strCurrentMovieURL As String

    Public Sub New()
        InitializeComponent()

        SetupScreenSaver()
    End Sub

    Private Sub SetupScreenSaver()
        'capture mouse events for the form
        Me.Capture = True
        Me.KeyPreview = True

        Cursor.Hide()

        Me.Bounds = Screen.PrimaryScreen.Bounds
        Me.WindowState = FormWindowState.Maximized
        Me.ShowInTaskbar = False

        ' Starts at -1 so the first increment in PlayNextMovie selects index 0.
        intCurrentMovie = -1

        ' Centres the icon at 66% of the form size; on a form 1920 wide, Left = 1920*0.33/2 =
        ' 316.8, stored as 317, and Width = 1267.2, stored as 1267.
        picIcon.Top = Me.Height * 0.33 / 2
        picIcon.Left = Me.Width * 0.33 / 2
        picIcon.Width = Me.Width * 0.66
        picIcon.Height = Me.Height * 0.66

        qtMovieControl.Visible = False
        qtMovieControl.MovieControllerVisible = False
        qtMovieControl.Sizing = QTOControlLib.QTSizingModeEnum.qtControlFitsMovie
        qtMovieControl.AutoPlay = "false"

        ' The first tick starts playback; nothing plays until then.
        tmrPlayNextMovie.Enabled = True
    End Sub

    Private Sub ScreenSaverForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Shutdown()
    End Sub

    Private Sub ScreenSaverForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Shutdown()
    End Sub

    Private Sub ScreenSaverForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If isActive = False Then
            mouseLocation = MousePosition
            isActive = True
        Else
            ' Only a move of more than 10 pixels on either axis from the baseline closes the
            ' saver; a drift of exactly 10 pixels is ignored, while 11 pixels closes it.
            If Math.Abs(MousePosition.X - mouseLocation.X) > 10 OrElse Math.Abs(MousePosition.Y - mouseLocation.Y) > 10 Then Shutdown()
        End If
    End Sub

    Private Sub PlayNextMovie()
        'go through and find next movie in list and play it
        Try
            If My.Settings.Playlist Is Nothing Then
                lblMessage.Text = "No movies in the playlist!"
                Me.Refresh()
                Exit Sub
            End If

            If My.Settings.Playlist.Count > 0 Then
                'get next movie ready to play
                intCurrentMovie = intCurrentMovie + 1
                ' Wraps around the list; with 3 entries the index runs 0, 1, 2, 0, and so on.
                If intCurrentMovie >= My.Settings.Playlist.Count Then intCurrentMovie = 0
                strCurrentMovieURL = My.Settings.Playlist.Item(intCurrentMovie)
                lblMessage.Text = "Loading " & strCurrentMovieURL & "..."
                Me.Refresh()

                'check if the current movie is windows media - if it is skip it
                If strCurrentMovieURL.EndsWith("wmv", StringComparison.OrdinalIgnoreCase) Then
                    lblMessage.Text = "Can't play " & strCurrentMovieURL & " - Windows Media Player not installed!"
                    Me.Refresh()
                    tmrPlayNextMovie.Enabled = True
                Else
                    'load new url
                    qtMovieControl.URL = strCurrentMovieURL

                    'see if movie will fit in screen as it is
                    qtMovieControl.Sizing = QTOControlLib.QTSizingModeEnum.qtControlFitsMovie
                    ' With qtControlFitsMovie set, the control's size is taken as the movie's
                    ' size; if it fits, it is centred. For example, a 640x480 movie on a 1920x1080
                    ' form gets Top 300 and Left 640.
                    If qtMovieControl.Width <= Me.Width And qtMovieControl.Height <= Me.Height Then
                        qtMovieControl.Top = ((Me.Height - qtMovieControl.Height) / 2)
                        qtMovieControl.Left = ((Me.Width - qtMovieControl.Width) / 2)
                    Else
                        'make the movie fill the screen while keeping its aspect ratio
                        qtMovieControl.Sizing = QTOControlLib.QTSizingModeEnum.qtMovieFitsControlMaintainAspectRatio
                        qtMovieControl.Width = Me.Width
                        qtMovieControl.Height = Me.Height
                        qtMovieControl.Top = 0
                        qtMovieControl.Left = 0
                    End If

                    pnlLoading.Visible = False
                    qtMovieControl.Visible = True
                    qtMovieControl.BringToFront()
                    ' Rewinds so the movie starts from its beginning, then registers for the end
                    ' event so qtMovieControl_QTEvent can trigger the next movie.
                    qtMovieControl.Movie.Rewind()

                    'register to listen for the movie finish event
                    qtMovieControl.Movie.EventListeners.Add(QTOLibrary.QTEventClassesEnum.qtEventClassStateChange,
                                                            QTOLibrary.QTEventIDsEnum.qtEventMovieDidEnd)

                    qtMovieControl.Movie.Play()
                End If
            Else
                lblMessage.Text = "No movies in the playlist!"
                Me.Refresh()
            End If
        Catch ex As Exception
            lblMessage.Text = "There's a problem with the screen saver: " & ex.Message
            Me.Refresh()
        End Try
    End Sub

    Private Sub Shutdown()
        Try
            pnlLoading.Visible = True
            pnlLoading.BringToFront()
            lblMessage.Text = "Stopping..."
            Me.Refresh()

            ' The control is visible only after a movie was loaded, so Stop runs only when there
            ' is a movie to stop.
            If qtMovieControl.Visible Then
                qtMovieControl.Movie.Stop()
                qtMovieControl.CreateNewMovie()
                qtMovieControl.Visible = False
            End If
        Finally
            ' Close runs in Finally, so the form still closes even if stopping the movie throws.
            Me.Close()
        End Try
    End Sub

    Private Sub qtMovieControl_QTEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_QTEventEvent) Handles qtMovieControl.QTEvent
        'this is the movie finished event raised method
        If e.eventID = QTOLibrary.QTEventIDsEnum.qtEventMovieDidEnd Then
            Try
                pnlLoading.Visible = True
                pnlLoading.BringToFront()
                lblMessage.Text = "Loading..."
                Me.Refresh()

                If qtMovieControl.Visible Then
                    qtMovieControl.Visible = False
                End If
            Finally
                ' Turning the timer on in Finally keeps the playlist advancing even if the UI
                ' updates above throw.
                tmrPlayNextMovie.Enabled = True
            End Try
        End If
    End Sub

    Private Sub qtMovieControl_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles qtMovieControl.PreviewKeyDown
        Shutdown()
    End Sub

    Private Sub qtMovieControl_MouseMoveEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_MouseMoveEvent) Handles qtMovieControl.MouseMoveEvent
        If isActive = False Then
            mouseLocation = MousePosition
            isActive = True
        Else
            If Math.Abs(MousePosition.X - mouseLocation.X) > 10 OrElse Math.Abs(MousePosition.Y - mouseLocation.Y) > 10 Then Shutdown()
        End If
    End Sub

    Private Sub qtMovieControl_MouseDownEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_MouseDownEvent) Handles qtMovieControl.MouseDownEvent
        Shutdown()
    End Sub

    Private Sub tmrPlayNextMovie_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPlayNextMovie.Tick
        ' Disabling the timer first prevents another tick from re-entering while PlayNextMovie
        ' runs; each path that should continue turns the timer back on itself.
        tmrPlayNextMovie.Enabled = False
        PlayNextMovie()
    End Sub
End Class
