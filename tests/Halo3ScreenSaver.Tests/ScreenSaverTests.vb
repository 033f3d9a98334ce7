''' <summary>The saver forms playing My.Settings.Playlist through the player controls.</summary>
Public Class ScreenSaverTests

    ''' <summary>
    ''' Both player controls take a 640×480 size, so a centred player sits at half the spare width
    ''' and height: on a 1920×1080 form that is Left 640, Top 300. The \ operator rounds an odd
    ''' difference down.
    ''' </summary>
    Private Shared Function Centred(ByVal Player As Control, ByVal Saver As Form) As Boolean
        Return Player.Visible AndAlso Player.Size = New Size(640, 480) AndAlso
            Player.Left = (Saver.Width - 640) \ 2 AndAlso Player.Top = (Saver.Height - 480) \ 2
    End Function

    <Fact>
    Public Sub BothPlayersPlayThePlaylistInOrderCentredAndLoop()
        ' The upper-case ".WMV" must still reach wmpMovieControl, as asserted further down.
        Dim Movies() As String = MovieFiles("first.mov", "second.WMV")
        SetPlaylist(Movies)
        ' With both flags left True, "/s" picks ScreenSaverFormBoth, and the cast fails for any
        ' other form.
        Using Saver As ScreenSaverFormBoth = CType(New TestApplication().Start("/s"), ScreenSaverFormBoth)
            Saver.Show()
            ' The form fills the primary screen and starts on the loading text.
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, Saver.Size)
            Assert.Equal("Loading...", Saver.lblMessage.Text)

            Assert.True(PumpUntil(Function() Centred(Saver.qtMovieControl, Saver)))
            Assert.Equal(Movies(0), Saver.qtMovieControl.URL)
            Assert.False(Saver.pnlLoading.Visible)

            ' When the first movie ends, the next entry plays on the other control and the
            ' QuickTime control is hidden.
            Assert.True(PumpUntil(Function() Centred(Saver.wmpMovieControl, Saver)))
            Assert.Equal(Movies(1), Saver.wmpMovieControl.URL)
            Assert.False(Saver.qtMovieControl.Visible)

            ' After the last entry, play wraps back to the first movie on the QuickTime control.
            Assert.True(PumpUntil(Function() Saver.qtMovieControl.Visible))
            Assert.Equal(Movies(0), Saver.qtMovieControl.URL)
            Assert.False(Saver.wmpMovieControl.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub QuickTimeOnlySkipsWindowsMediaMovies()
        Dim Movies() As String = MovieFiles("first.WMV", "second.mov")
        SetPlaylist(Movies)
        ' Clearing IsWMPInstalled makes "/s" choose ScreenSaverFormQT.
        Using Saver As ScreenSaverFormQT = CType(New TestApplication With {.IsWMPInstalled = False}.Start("/s"), ScreenSaverFormQT)
            Dim Messages As New List(Of String)
            ' Every text the label takes is recorded, because the skip message can be replaced
            ' before the assertion runs.
            AddHandler Saver.lblMessage.TextChanged, Sub() Messages.Add(Saver.lblMessage.Text)
            Saver.Show()

            Assert.True(PumpUntil(Function() Centred(Saver.qtMovieControl, Saver)))
            Assert.Equal(Movies(1), Saver.qtMovieControl.URL)
            Assert.Contains("Can't play " & Movies(0) & " - Windows Media Player not installed!", Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WindowsMediaOnlySkipsOtherMovies()
        Dim Movies() As String = MovieFiles("first.mov", "second.WMV")
        SetPlaylist(Movies)
        ' Clearing IsQTInstalled makes "/s" choose ScreenSaverFormWMP, which must skip the ".mov"
        ' entry.
        Using Saver As ScreenSaverFormWMP = CType(New TestApplication With {.IsQTInstalled = False}.Start("/s"), ScreenSaverFormWMP)
            Dim Messages As New List(Of String)
            AddHandler Saver.lblMessage.TextChanged, Sub() Messages.Add(Saver.lblMessage.Text)
            Saver.Show()

            Assert.True(PumpUntil(Function() Centred(Saver.wmpMovieControl, Saver)))
            Assert.Equal(Movies(1), Saver.wmpMovieControl.URL)
            Assert.Contains("Can't play " & Movies(0) & " - QuickTime is not installed!", Messages)
            ' At its end the loading panel comes back and the playlist starts again.
            Assert.True(PumpUntil(Function() Saver.pnlLoading.Visible AndAlso Not Saver.wmpMovieControl.Visible))
            Assert.True(PumpUntil(Function() Saver.wmpMovieControl.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub MovieLargerThanTheFormIsFittedToIt()
        SetPlaylist(MovieFiles("first.mov", "second.wmv"))
        ' Never shown, the form keeps a size smaller than the movies.
        Using Saver As New ScreenSaverFormBoth
            ' At 400×300 the form is smaller than a 640×480 movie, so qtMovieControl must switch
            ' to the aspect-keeping mode and take bounds 0,0,400,300 instead of its natural size.
            Saver.Size = New Size(400, 300)
            Assert.True(PumpUntil(Function() Saver.qtMovieControl.Movie IsNot Nothing))
            Assert.Equal(QTOControlLib.QTSizingModeEnum.qtMovieFitsControlMaintainAspectRatio, Saver.qtMovieControl.Sizing)
            Assert.Equal(New Rectangle(0, 0, 400, 300), Saver.qtMovieControl.Bounds)

            ' The Windows Media control must get the same bounds once its movie comes up.
            Assert.True(PumpUntil(Function() Saver.wmpMovieControl.Bounds = New Rectangle(0, 0, 400, 300)))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyPlaylistOrMissingMovieIsShownOnTheLoadingPanel()
        ' With no arguments SetPlaylist leaves the playlist empty, and the message appears without
        ' the form being shown.
        SetPlaylist()
        Using Saver As New ScreenSaverFormBoth
            Assert.True(PumpUntil(Function() Saver.lblMessage.Text = "No movies in the playlist!"))
        End Using

        Dim Gone As String = MovieFiles("gone.mov")(0)
        ' The file is deleted after it is made, so the playlist names a path with no file behind
        ' it.
        IO.File.Delete(Gone)
        SetPlaylist(Gone)
        For Each NewSaver As Func(Of Form) In New Func(Of Form)() {Function() New ScreenSaverFormBoth, Function() New ScreenSaverFormQT}
            Using Saver As Form = NewSaver()
                Saver.Show()
                ' Find searches nested controls, because lblMessage sits inside the panel that
                ' Message.Parent returns.
                Dim Message As Label = CType(Saver.Controls.Find("lblMessage", True)(0), Label)
                Assert.True(PumpUntil(Function() Message.Text.StartsWith("There's a problem with the screen saver: ")))
                Assert.Contains(Gone, Message.Text)
                Assert.True(Message.Parent.Visible)
            End Using
        Next
    End Sub

    ''' <summary>A key, a click, or a move of more than 10 pixels closes each saver form; a smaller move doesn't.</summary>
    <Fact>
    Public Sub UserInputClosesTheSaverAndStopsTheMovie()
        SetPlaylist(MovieFiles("first.mov", "second.wmv"))
        ' The pointer starts at the screen's centre. A move of 11 pixels from there must close the
        ' form, while the 10-pixel move below must not.
        Dim Centre As New Point(Screen.PrimaryScreen.Bounds.Width \ 2, Screen.PrimaryScreen.Bounds.Height \ 2)
        Dim Inputs() As String = {"key a", "click 1", String.Format("mousemove {0} {1}", Centre.X + 11, Centre.Y)}
        ' Each form takes the mouse capture when it is made, so one is made at a time.
        Dim Savers As New Dictionary(Of Func(Of Form), String) From {
            {Function() New ScreenSaverFormBoth, "qtMovieControl"},
            {Function() New ScreenSaverFormQT, "qtMovieControl"},
            {Function() New ScreenSaverFormWMP, "wmpMovieControl"}}

        For Each Input As String In Inputs
            For Each NewSaver As KeyValuePair(Of Func(Of Form), String) In Savers
                ' The form's first mouse move, when it is shown, sets where the pointer starts from.
                Xdotool(String.Format("mousemove {0} {1}", Centre.X, Centre.Y))
                Dim Saver As Form = NewSaver.Key.Invoke()
                Dim Player As Control = Saver.Controls.Find(NewSaver.Value, True)(0)
                Saver.Show()
                Assert.True(PumpUntil(Function() Player.Visible))
                Xdotool(String.Format("mousemove {0} {1}", Centre.X + 10, Centre.Y))
                ' The form gets 300 ms to react to the 10-pixel move before the test checks that
                ' it is still open.
                Pump(300)
                Assert.False(Saver.IsDisposed, Input)

                Xdotool(Input)
                Assert.True(PumpUntil(Function() Saver.IsDisposed, 3000), Saver.Name & " " & Input)
                ' URL is read late-bound because Player is typed as Control. It must be "" once
                ' the form is gone.
                Assert.Equal("", CStr(CallByName(Player, "URL", CallType.Get)))
            Next
        Next
    End Sub

End Class
