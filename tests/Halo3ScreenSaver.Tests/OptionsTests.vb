''' <summary>The options dialog that "/c" opens, its about box, and the playlist it saves.</summary>
Public Class OptionsTests

    ''' <summary>
    ''' Reads the list box items back as strings so the assertions can compare them with plain
    ''' arrays; Cast throws if any item is not a String.
    ''' </summary>
    Private Shared Function Entries(ByVal Options As OptionsForm) As String()
        Return Options.lstPlaylist.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub OptionsListTheSavedPlaylistAddFromTheDialogAndSaveOnOK()
        ' Four files are made: the first two are saved beforehand, and the other two are added
        ' through the dialog, so Movies is also the expected final order.
        Dim Movies() As String = MovieFiles("a.mov", "b.mov", "c.wmv", "d.mov")
        SetPlaylist(Movies(0), Movies(1))
        ' Startup chooses OptionsForm as MainForm for "/c", so the cast checks that choice; the
        ' saved two-entry playlist is listed with its first entry selected.
        Dim Options As OptionsForm = CType(New TestApplication().Start("/c"), OptionsForm)
        Options.Show()
        Assert.Equal({Movies(0), Movies(1)}, Entries(Options))
        Assert.Equal(0, Options.lstPlaylist.SelectedIndex)

        ' The user types two names into the file dialog and opens them.
        WhileRunning(AddressOf Options.btnAddPlaylistEntry.PerformClick, Function(f) f.Text = "Select Movie File(s)",
                     Sub(Dialog)
                         Xdotool(String.Format("mousemove {0} {1}", Dialog.Left + Dialog.Width \ 2, Dialog.Top + 20))
                         ' The typed text is "path2" "path3", each path in double quotes, which is
                         ' how a file dialog takes several names in one field; --delay 5 waits 5
                         ' ms between keystrokes.
                         Xdotool(String.Format("type --delay 5 ""\""{0}\"" \""{1}\""""", Movies(2), Movies(3)))
                         Xdotool("key Return")
                     End Sub)
        ' The added files follow the saved ones in the order they were typed, and the selection
        ' stays on index 0.
        Assert.Equal(Movies, Entries(Options))
        Assert.Equal(0, Options.lstPlaylist.SelectedIndex)

        ' OK must both close the form, which IsDisposed shows, and save every list entry to
        ' My.Settings.Playlist in list order.
        Options.btnOK.PerformClick()
        Assert.True(Options.IsDisposed)
        Assert.Equal(Movies, Halo_3_Screen_Saver.My.Settings.Playlist.Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub MoveAndRemoveKeepTheOrderAndStopAtTheEnds()
        SetPlaylist("A", "B", "C")
        Using Options As New OptionsForm
            Options.Show()
            ' "A" is selected at index 0, so Up at the top changes nothing.
            Options.btnMovePlaylistEntryUp.PerformClick()
            Assert.Equal({"A", "B", "C"}, Entries(Options))

            ' Down swaps the selected entry with the next one and the selection follows it, so "A"
            ' moves from index 0 to 1 and then to 2.
            Options.btnMovePlaylistEntryDown.PerformClick()
            Assert.Equal({"B", "A", "C"}, Entries(Options))
            Options.btnMovePlaylistEntryDown.PerformClick()
            Assert.Equal({"B", "C", "A"}, Entries(Options))
            Assert.Equal(2, Options.lstPlaylist.SelectedIndex)
            ' At the last index Down changes nothing.
            Options.btnMovePlaylistEntryDown.PerformClick()
            Assert.Equal({"B", "C", "A"}, Entries(Options))

            Options.btnMovePlaylistEntryUp.PerformClick()
            Assert.Equal({"B", "A", "C"}, Entries(Options))
            Assert.Equal(1, Options.lstPlaylist.SelectedIndex)

            ' Removing "A" at index 1 leaves the selection at index 0, the entry before it.
            Options.btnRemovePlaylistEntry.PerformClick()
            Assert.Equal({"B", "C"}, Entries(Options))
            Assert.Equal(0, Options.lstPlaylist.SelectedIndex)
            Options.btnRemovePlaylistEntry.PerformClick()
            Options.btnRemovePlaylistEntry.PerformClick()
            Assert.Empty(Entries(Options))
            ' With no entries left, Remove, Up and Down must all be disabled.
            Assert.False(Options.btnRemovePlaylistEntry.Enabled OrElse Options.btnMovePlaylistEntryUp.Enabled OrElse Options.btnMovePlaylistEntryDown.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutSaving()
        SetPlaylist("A", "B")
        Dim Options As New OptionsForm
        Options.Show()
        ' The removal changes only the list box; Cancel closes the form and the saved "A", "B"
        ' stay as they were.
        Options.btnRemovePlaylistEntry.PerformClick()
        Options.btnCancel.PerformClick()
        Assert.True(Options.IsDisposed)
        Assert.Equal({"A", "B"}, Halo_3_Screen_Saver.My.Settings.Playlist.Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub WarningLabelsShowForEachMissingPlayerAndSetTheHeight()
        ' App is the shared My.Application, so each new OptionsForm reads the flags set here;
        ' Finally puts both back to True, their startup value, for later tests.
        Dim App As Halo_3_Screen_Saver.My.MyApplication = Halo_3_Screen_Saver.My.Application
        ' QuickTime installed, Windows Media Player installed: QT label top, WMP label top, form height.
        Dim Layouts(,) As Integer = {{1, 1, -1, -1, 335}, {0, 1, 305, -1, 385}, {1, 0, -1, 305, 385}, {0, 0, 305, 360, 445}}
        Try
            For i As Integer = 0 To Layouts.GetUpperBound(0)
                App.IsQTInstalled = Layouts(i, 0) = 1
                App.IsWMPInstalled = Layouts(i, 1) = 1
                Using Options As New OptionsForm
                    Options.Show()
                    ' -1 in a label column means the label must be hidden. Any other value means
                    ' the label is shown at that Top. For example, row {0, 0, 305, 360, 445} shows
                    ' the QuickTime label at 305 and the Windows Media label at 360 in a form 445
                    ' high.
                    Assert.Equal(Layouts(i, 2) <> -1, Options.lblQTWarning.Visible)
                    Assert.Equal(Layouts(i, 3) <> -1, Options.lblWMPWarning.Visible)
                    If Layouts(i, 2) <> -1 Then Assert.Equal(Layouts(i, 2), Options.lblQTWarning.Top)
                    If Layouts(i, 3) <> -1 Then Assert.Equal(Layouts(i, 3), Options.lblWMPWarning.Top)
                    Assert.Equal(Layouts(i, 4), Options.Height)
                End Using
            Next
        Finally
            App.IsQTInstalled = True
            App.IsWMPInstalled = True
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheAssemblyInformationAndOKCloses()
        ' The about box's values are copied into Shown while it is open and are compared only
        ' after it has closed.
        Dim Shown As New Dictionary(Of String, String)
        Using Options As New OptionsForm
            Options.Show()
            WhileRunning(AddressOf Options.btnAbout.PerformClick, Function(f) TypeOf f Is AboutBox,
                         Sub(f)
                             Dim About As AboutBox = CType(f, AboutBox)
                             Shown("Text") = About.Text
                             Shown("Product") = About.LabelProductName.Text
                             Shown("Version") = About.LabelVersion.Text
                             Shown("Copyright") = About.LabelCopyright.Text
                             Shown("Description") = About.TextBoxDescription.Text
                             ' The logo's presence is kept as "True" or "False" so that every
                             ' value fits in one Dictionary(Of String, String).
                             Shown("Logo") = CStr(About.LogoPictureBox.Image IsNot Nothing)
                             About.OKButton.PerformClick()
                         End Sub)
        End Using
        Assert.Equal("About Halo 3 Screen Saver", Shown("Text"))
        Assert.Equal("Halo 3 Screen Saver", Shown("Product"))
        Assert.Equal("Version 1.0.0.0", Shown("Version"))
        Assert.Equal("Copyright © 2026", Shown("Copyright"))
        Assert.Equal("A screen saver that plays a playlist of movies through QuickTime or Windows Media Player.", Shown("Description"))
        Assert.Equal("True", Shown("Logo"))
    End Sub

    ''' <summary>Each step in an AppDomain of its own, as the program runs in a process of its own.</summary>
    Public Class SettingsRunner
        Inherits MarshalByRefObject

        Public Function SaveWithOK(ByVal Movies() As String) As String
            Using Options As New OptionsForm
                Options.Show()
                ' The entries go straight into the list box, and OK saves them to My.Settings in
                ' this runner's AppDomain.
                Options.lstPlaylist.Items.AddRange(Movies)
                Options.btnOK.PerformClick()
            End Using
            Return ""
        End Function

        Public Function Playing() As String
            Using Saver As New ScreenSaverFormBoth
                ' The form is never shown; waiting for qtMovieControl's movie is enough to learn
                ' which file it loaded. The result joins that URL with the playlist this domain
                ' read.
                PumpUntil(Function() Saver.qtMovieControl.Movie IsNot Nothing)
                Return Saver.qtMovieControl.URL & " of " & String.Join(" ", Halo_3_Screen_Saver.My.Settings.Playlist.Cast(Of String)())
            End Using
        End Function
    End Class

    <Fact>
    Public Sub PlaylistSavedWithOKIsWhatTheNextStartPlays()
        Dim Movies() As String = MovieFiles("a.mov", "b.wmv")
        ' A new folder starts with no saved settings.
        Dim Folder As String = CopyOfTestFolder()
        InNewDomain(Of SettingsRunner)(Folder, Function(Runner) Runner.SaveWithOK(Movies))
        ' Both runs use the same Folder. The second must read what the first saved, so it returns
        ' the first path, then " of ", then both paths separated by a space.
        Assert.Equal(Movies(0) & " of " & String.Join(" ", Movies), InNewDomain(Of SettingsRunner)(Folder, Function(Runner) Runner.Playing()))
    End Sub

End Class
