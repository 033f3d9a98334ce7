Public Class ScreenSaverFormBoth

    Private isActive As Boolean = False  'Active flag
    Private mouseLocation As Point       'Original mouse location

    Private intCurrentMovie As Integer
    Private strCurrentMovieURL As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent().
        SetupScreenSaver()

    End Sub

#Region "General Event Handlers"
    '===================================================================================
    '   Setup the screen saver
    '-----------------------------------------------------------------------------------
    Private Sub SetupScreenSaver()

        ' Capture sends mouse messages to this form. Mouse handling is shared with both player
        ' controls through isActive and mouseLocation.
        Me.Capture = True           'make mouse only active in this form
        Me.KeyPreview = True        'send key presses to this form only
        Cursor.Hide()               'hide the mouse


        ' The icon sizing below reads Me.Width and Me.Height, so the bounds must be set first.
        Me.Bounds = Screen.PrimaryScreen.Bounds         'Make the form cover the screen

        Me.WindowState = FormWindowState.Maximized      'Set the windows state to maximized
        Me.ShowInTaskbar = False                        'Hide from the taskbar

        ' Starts at -1 so the first increment in PlayNextMovie picks index 0.
        intCurrentMovie = -1

        ' The icon takes 66% of the form and is centred. For 1920x1080 the icon is Left 317, Top
        ' 178, Width 1267, Height 713 after the Double results are rounded to Integer.
        picIcon.Top = Me.Height * 0.33 / 2
        picIcon.Left = Me.Width * 0.33 / 2
        picIcon.Width = Me.Width * 0.66
        picIcon.Height = Me.Height * 0.66

        '-----------------------------------------------------------------------------------
        'Setup the QT control
        '-----------------------------------------------------------------------------------
        qtMovieControl.Visible = False              'Make the control invisible
        qtMovieControl.MovieControllerVisible = False   'Don't display the controller
        ' qtControlFitsMovie makes the control take the movie's own size, so the width and height
        ' check in PlayNextMovie compares the movie against the screen.
        qtMovieControl.Sizing = QTOControlLib.QTSizingModeEnum.qtControlFitsMovie
        qtMovieControl.AutoPlay = "false"

        '-----------------------------------------------------------------------------------
        'Setup the WMP control
        '-----------------------------------------------------------------------------------
        wmpMovieControl.Visible = False                          'Make the control invisible
        wmpMovieControl.uiMode = "none"                         'Don't display the controller
        wmpMovieControl.stretchToFit = False
        wmpMovieControl.settings.autoStart = False

        ' The first movie starts on the first tick, not in the constructor.
        tmrPlayNextMovie.Enabled = True
    End Sub

#Region "General Event Handlers"

    '=======================================================================================
    'MOUSE MOVEMENT Event Handler - determine if user moved the mouse more than 10 pixels
    '   from its original position
    '---------------------------------------------------------------------------------------
    Private Sub ScreenSaverForm_MouseMove(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles Me.MouseMove

        'If the active flag is unset, then make it true and
        '   save the mouse location
        If Not isActive Then

            'save location
            mouseLocation = MousePosition
            'set active
            isActive = True

        Else

            'If the active flag is true, then check position
            With MousePosition

                'If the mouse has moved more than 10 pixels, shutdownt
                If Math.Abs(.X - mouseLocation.X) > 10 OrElse _
                       Math.Abs(MousePosition.Y - mouseLocation.Y) > 10 Then

                    'Shutdown the application
                    Shutdown()

                End If

            End With

        End If


    End Sub

    '=======================================================================================
    'KEY DOWN event handler
    '---------------------------------------------------------------------------------------
    Private Sub ScreenSaverForm_KeyDown(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                        Handles MyBase.KeyDown

        Shutdown()

    End Sub

    '=======================================================================================
    'MOUSE DOWN event handler
    '---------------------------------------------------------------------------------------
    Private Sub ScreenSaverForm_MouseDown(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles MyBase.MouseDown

        Shutdown()

    End Sub


#End Region

#Region "Play Next Movie Function"
    Private Sub PlayNextMovie()

        ' Any error is shown on the loading panel instead of closing the screen saver.
        Try

            'Check if there is anything in the playlist
            If My.Settings.Playlist Is Nothing Then
                lblMessage.Text = "No movies in the playlist!"
                Refresh()
                Exit Sub
            End If

            'Get the next movie to play
            If My.Settings.Playlist.Count > 0 Then

                'Get the next movie
                intCurrentMovie = intCurrentMovie + 1

                'Reset current movie counter to make sure wraparound occurs
                If intCurrentMovie >= My.Settings.Playlist.Count Then
                    intCurrentMovie = 0
                End If

                'Capture the current movie location
                strCurrentMovieURL = My.Settings.Playlist.Item(Me.intCurrentMovie)
                lblMessage.Text = "Loading " & strCurrentMovieURL & "..."
                Refresh()

                ' Names ending in "wmv", in any case, go to Windows Media Player. Every other name
                ' goes to QuickTime.
                If strCurrentMovieURL.EndsWith("wmv", StringComparison.OrdinalIgnoreCase) Then
                    'Load the new movie into the Windows Media Player control
                    wmpMovieControl.URL = strCurrentMovieURL

                    'Set to the previous movie
                    wmpMovieControl.Ctlcontrols.previous()

                    'Play the movies
                    wmpMovieControl.Ctlcontrols.play()
                Else


                    'Load the next movie into the QT control
                    qtMovieControl.URL = strCurrentMovieURL

                    'Make the control fit the movie
                    qtMovieControl.Sizing = QTOControlLib.QTSizingModeEnum.qtControlFitsMovie

                    'Check if the movie is smaller in width and height than the screen
                    If qtMovieControl.Width <= Me.Width And _
                            qtMovieControl.Height <= Me.Height Then

                        'If the size of the movie is smaller than the control
                        '   position at the center and shut off the auto-sizing
                        qtMovieControl.Top = (Me.Height - qtMovieControl.Height) / 2
                        ' Centring example: on a 1920 wide form a 640 wide movie gets Left = (1920
                        ' - 640) / 2 = 640.
                        qtMovieControl.Left = (Me.Width - qtMovieControl.Width) / 2

                    Else

                        'If the size of the movie is larger than the control, then
                        '   fit it to the screen keeping its aspect ratio
                        qtMovieControl.Sizing = QTOControlLib.QTSizingModeEnum.qtMovieFitsControlMaintainAspectRatio
                        qtMovieControl.Width = Me.Width
                        qtMovieControl.Height = Me.Height

                        qtMovieControl.Top = 0
                        qtMovieControl.Left = 0

                    End If


                    'Turn off the loading panel
                    pnlLoading.Visible = False


                    'Make sure the control is visible
                    qtMovieControl.Visible = True

                    'Make sure it stays at the top
                    qtMovieControl.BringToFront()

                    'Start playing from the first frame
                    qtMovieControl.Movie.Rewind()
                    ' Registers for the movie-end notification so qtMovieControl_QTEvent runs when
                    ' this movie finishes.
                    qtMovieControl.Movie.EventListeners.Add(QTOLibrary.QTEventClassesEnum.qtEventClassStateChange, QTOLibrary.QTEventIDsEnum.qtEventMovieDidEnd)
                    qtMovieControl.Movie.Play()
                End If
            Else
                lblMessage.Text = "No movies in the playlist!"
                Refresh()
            End If

        Catch ex As Exception
            lblMessage.Text = "There's a problem with the screen saver: " & ex.Message
            Refresh()
        End Try

    End Sub
#End Region

#End Region

#Region "QT Movie Control Event Handlers"

    '-----------------------------------------------------------------------------------
    'MOUSE CLICK Event Handler (Click or Double-click)
    '-----------------------------------------------------------------------------------
    Private Sub qtMovieControl_MouseDownEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_MouseDownEvent) Handles qtMovieControl.MouseDownEvent
        Shutdown()
    End Sub

    ' Checks to see if the mouse moved more than 10 pixels in either direction
    Private Sub qtMovieControl_MouseMoveEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_MouseMoveEvent) Handles qtMovieControl.MouseMoveEvent
        'If the active flag is unset, then make it true and save the mouse location
        If Not isActive Then

            'save location
            mouseLocation = MousePosition
            'set active
            isActive = True

        Else

            'If the active flag is true, then check position
            With MousePosition

                'If the mouse has moved more than 10 pixels, shutdownt
                If Math.Abs(.X - mouseLocation.X) > 10 OrElse Math.Abs(MousePosition.Y - mouseLocation.Y) > 10 Then

                    'Shutdown the application
                    Shutdown()

                End If

            End With

        End If
    End Sub

    '-----------------------------------------------------------------------------------
    'KEY PRESS Event Handler
    '-----------------------------------------------------------------------------------
    Private Sub qtMovieControl_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles qtMovieControl.PreviewKeyDown
        Me.Shutdown()
    End Sub

    '-----------------------------------------------------------------------------------
    'MOVIE ENDED Event Handler
    '-----------------------------------------------------------------------------------
    Private Sub qtMovieControl_QTEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_QTEventEvent) Handles qtMovieControl.QTEvent
        ' Only this event ID starts the switch to the next movie; any other QuickTime event passes
        ' through with the timer left off.
        If e.eventID = QTOLibrary.QTEventIDsEnum.qtEventMovieDidEnd Then
            Try
                pnlLoading.Visible = True
                ' The panel is brought to the front so it covers whichever player was on top.
                pnlLoading.BringToFront()
                lblMessage.Text = "Loading..."
                Refresh()

                ' Only one player is visible at a time, so at most one is hidden here.
                If qtMovieControl.Visible Then
                    qtMovieControl.Visible = False
                ElseIf wmpMovieControl.Visible Then
                    wmpMovieControl.Visible = False
                End If
            Finally
                    ' This is in Finally so the timer is re-armed even if showing the loading
                    ' panel or hiding a player throws, and the loop goes on.
                    tmrPlayNextMovie.Enabled = True
            End Try
        End If
    End Sub

#End Region

#Region "Windows Media Player Event Handlers"

    Private Sub wmpMovieControl_KeyDownEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_KeyDownEvent) Handles wmpMovieControl.KeyDownEvent
        Shutdown()
    End Sub

    Private Sub wmpMovieControl_MouseDownEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MouseDownEvent) Handles wmpMovieControl.MouseDownEvent
        Shutdown()
    End Sub

    Private Sub wmpMovieControl_MouseMoveEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MouseMoveEvent) Handles wmpMovieControl.MouseMoveEvent

        'If the active flag is unset, then make it true and save the mouse location
        If Not isActive Then

            'save location
            mouseLocation = MousePosition
            'set active
            isActive = True

        Else

            'If the active flag is true, then check position
            With MousePosition

                'If the mouse has moved more than 10 pixels, shutdownt
                If Math.Abs(.X - mouseLocation.X) > 10 OrElse Math.Abs(MousePosition.Y - mouseLocation.Y) > 10 Then

                    'Shutdown the application
                    Shutdown()

                End If

            End With

        End If

    End Sub

    Private Sub wmpMovieControl_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles wmpMovieControl.PlayStateChange

        'Media ended state - prepare the next movie
        If e.newState = 8 Then
            Try
                pnlLoading.Visible = True
                pnlLoading.BringToFront()
                lblMessage.Text = "Loading..."
                Me.Refresh()

                If qtMovieControl.Visible Then
                    qtMovieControl.Visible = False
                ElseIf wmpMovieControl.Visible Then
                    wmpMovieControl.Visible = False
                End If

            Finally
                tmrPlayNextMovie.Enabled = True
            End Try
            'Playing state - show the movie
        ElseIf e.newState = 3 Then
            Try
                'Check if the movie is smaller in width and height than the screen
                If wmpMovieControl.currentMedia.imageSourceWidth <= Me.Width And _
                        wmpMovieControl.currentMedia.imageSourceHeight <= Me.Height Then
                    ' The player is sized to the movie's native size so it is not stretched.
                    ' stretchToFit is off in SetupScreenSaver.
                    wmpMovieControl.Width = wmpMovieControl.currentMedia.imageSourceWidth
                    wmpMovieControl.Height = wmpMovieControl.currentMedia.imageSourceHeight

                    'If the size of the movie is smaller than the control
                    '   position at the center and shut off the auto-sizing
                    wmpMovieControl.Top = (Me.Height - wmpMovieControl.Height) / 2
                    wmpMovieControl.Left = (Me.Width - wmpMovieControl.Width) / 2
                Else
                    wmpMovieControl.Width = Me.Width
                    wmpMovieControl.Height = Me.Height

                    wmpMovieControl.Top = 0
                    wmpMovieControl.Left = 0
                End If
                wmpMovieControl.Visible = True
                wmpMovieControl.BringToFront()
            Finally
                ' This is in Finally so the loading panel is hidden even if reading the media size
                ' throws.
                pnlLoading.Visible = False
            End Try
        End If

    End Sub
#End Region

#Region "Screensaver Finalization Subroutine"
    '===================================================================================
    'SHUTDOWN
    '-----------------------------------------------------------------------------------
    Private Sub Shutdown()

        'Close the form
        Try
            pnlLoading.Visible = True
            pnlLoading.BringToFront()
            lblMessage.Text = "Stopping..."
            Me.Refresh()
            ' Only the visible player is stopped. If neither is visible the form simply closes.
            If qtMovieControl.Visible Then
                qtMovieControl.Movie.Stop()
                qtMovieControl.CreateNewMovie()
                qtMovieControl.Visible = False
            ElseIf wmpMovieControl.Visible Then
                wmpMovieControl.Ctlcontrols.stop()
                wmpMovieControl.URL = ""
                wmpMovieControl.Visible = False
            End If
        Finally
            ' This is in Finally so the form always closes even if stopping a player throws.
            Me.Close()
        End Try
    End Sub

#End Region

#Region "Timer Events"
    Private Sub tmrPlayNextMovie_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPlayNextMovie.Tick
        ' The timer is turned off before loading so a slow load cannot tick again and start a
        ' second movie. Only the two end-of-movie handlers turn it back on, so if PlayNextMovie
        ' catches an error the message stays up and no new movie starts.
        tmrPlayNextMovie.Enabled = False
        Me.PlayNextMovie()
    End Sub
#End Region


End Class
