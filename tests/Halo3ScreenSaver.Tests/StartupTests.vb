''' <summary>The switches that MyApplication_Startup reads and the form that each leaves to run.</summary>
Public Class StartupTests

    <Fact>
    Public Sub SlashSOrNoArgumentWithBothPlayersRunsScreenSaverFormBoth()
        ' Start raises the startup event with the given arguments and returns the MainForm that
        ' the startup handler chose, so "/s" and no argument at all are both expected to pick the
        ' same form.
        Using Saver As Form = New TestApplication().Start("/s")
            Assert.IsType(Of ScreenSaverFormBoth)(Saver)
        End Using
        Using Saver As Form = New TestApplication().Start()
            Assert.IsType(Of ScreenSaverFormBoth)(Saver)
        End Using
    End Sub

    <Fact>
    Public Sub OnePlayerMissingRunsTheFormForTheOther()
        ' Each player is turned off in turn, so a missing player makes startup fall back to the
        ' other player's form.
        Dim App As New TestApplication With {.IsWMPInstalled = False}
        Using Saver As Form = App.Start("/s")
            Assert.IsType(Of ScreenSaverFormQT)(Saver)
        End Using
        App = New TestApplication With {.IsQTInstalled = False}
        Using Saver As Form = App.Start()
            Assert.IsType(Of ScreenSaverFormWMP)(Saver)
        End Using
    End Sub

    <Fact>
    Public Sub NeitherPlayerShowsTheMessageThenInvisibleFormClosesItself()
        Dim App As New TestApplication With {.IsQTInstalled = False, .IsWMPInstalled = False}
        Dim MainForm As Form = Nothing
        ' MessageShownBy closes the box from a timer tick while Start is still blocked in it, so
        ' MainForm is set only after the box has gone.
        Dim Message As String = MessageShownBy(Sub() MainForm = App.Start("/s"))

        Assert.StartsWith("Neither QuickTime nor Windows Media Player are installed.", Message)
        Assert.IsType(Of InvisibleForm)(MainForm)
        ' The invisible form closes itself only once shown, and PumpUntil runs the message loop
        ' for up to 3000 ms until it is disposed.
        MainForm.Show()
        Assert.True(PumpUntil(Function() MainForm.IsDisposed, 3000))
    End Sub

    <Fact>
    Public Sub SwitchIsReadFromItsFirstTwoCharactersInAnyCase()
        ' The uppercase "/C" with a ":1234" suffix still opens options, because only the first two
        ' characters decide.
        Using Options As Form = New TestApplication().Start("/C:1234")
            Assert.IsType(Of OptionsForm)(Options)
        End Using
    End Sub

    <Fact>
    Public Sub InvalidSwitchShowsItsBoxThenInvisibleForm()
        Dim MainForm As Form = Nothing
        Dim Message As String = MessageShownBy(Sub() MainForm = New TestApplication().Start("/x"))

        Assert.Equal("Invalid command line argument :/x", Message)
        Assert.IsType(Of InvisibleForm)(MainForm)
        ' The form was never shown, so it is disposed directly.
        MainForm.Dispose()
    End Sub

    <Fact>
    Public Sub PreviewShowsPreviewFormAndFallsBackWhenTheHandleFails()
        Using Preview As Form = New TestApplication().Start("/p")
            Assert.IsType(Of PreviewForm)(Preview)
            Assert.NotNull(DirectCast(Preview, PreviewForm).PictureBox1.Image)
        End Using
        ' user32 is not on this machine, so the host window can't be reached.
        Using Fallback As Form = New TestApplication().Start("/p", "12345")
            ' Both a number and text fail to reach a host window, leaving the invisible form.
            Assert.IsType(Of InvisibleForm)(Fallback)
        End Using
        Using Fallback As Form = New TestApplication().Start("/p", "not-a-handle")
            Assert.IsType(Of InvisibleForm)(Fallback)
        End Using
    End Sub

    ''' <summary>The startup probe run where the program's folder lacks one player's DLL.</summary>
    Public Class ProbeRunner
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Run executes inside the other AppDomain, and only its string crosses back, for example
        ''' "ScreenSaverFormQT QT=True WMP=False".
        ''' </summary>
        Public Function Run(ByVal Switch As String) As String
            Dim App As New TestApplication()
            Using MainForm As Form = App.Start(Switch)
                Return String.Format("{0} QT={1} WMP={2}", MainForm.GetType().Name, App.IsQTInstalled, App.IsWMPInstalled)
            End Using
        End Function
    End Class

    <Fact>
    Public Sub ProbeFindsAPlayerMissingWhenItsDllIsRemoved()
        ' The new domain loads from this copy, so the probe cannot find WindowsMediaPlayer.dll.
        Dim Folder As String = CopyOfTestFolder("WindowsMediaPlayer.dll")
        Assert.Equal("ScreenSaverFormQT QT=True WMP=False", InNewDomain(Of ProbeRunner)(Folder, Function(Runner) Runner.Run("/s")))
    End Sub

End Class
