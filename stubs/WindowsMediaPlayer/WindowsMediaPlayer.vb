' STAND-IN for the Windows Media Player ActiveX control and its COM object, which can't be had
' here. It is no decoder: a movie is any existing file, shown as its name on black, with the fixed
' natural size and length below, and its play states are raised from a Windows Forms timer as the
' real control raises them from its message loop. Only the members that the screen saver calls are
' here. This DLL beside the program means that Windows Media Player is installed; without it, it
' is not.

Namespace WMPLib

    ''' <summary>The object that the startup probe creates to find out whether Windows Media Player is installed.</summary>
    <System.Runtime.InteropServices.ProgId("WMPlayer.OCX")> _
    Public Class WindowsMediaPlayer
    End Class

    Public Class WMPSettings
        Public Property autoStart() As Boolean = True
    End Class

    Public Class WMPMedia
        Public Const NaturalWidth As Integer = 640
        Public Const NaturalHeight As Integer = 480
        Public Const LengthMilliseconds As Integer = 3000

        Public ReadOnly Property imageSourceWidth() As Integer
            Get
                Return NaturalWidth
            End Get
        End Property

        Public ReadOnly Property imageSourceHeight() As Integer
            Get
                Return NaturalHeight
            End Get
        End Property
    End Class

    Public Class WMPControls
        Private ReadOnly Player As AxWMPLib.AxWindowsMediaPlayer

        Friend Sub New(ByVal Player As AxWMPLib.AxWindowsMediaPlayer)
            Me.Player = Player
        End Sub

        ''' <summary>A missing file never reaches Playing.</summary>
        Public Sub play()
            Player.StartPlaying()
        End Sub

        Public Sub [stop]()
            Player.StopPlaying()
        End Sub

        ' A URL is a playlist of one, so the previous item is the start of the same movie, which is
        ' where play begins after a stop or an end.
        Public Sub previous()
        End Sub
    End Class

End Namespace

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class _WMPOCXEvents_KeyDownEvent
    End Class

    Public Class _WMPOCXEvents_MouseDownEvent
    End Class

    Public Class _WMPOCXEvents_MouseMoveEvent
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private Const StatePlaying As Integer = 3
        Private Const StateMediaEnded As Integer = 8

        Private _URL As String = ""
        Private _currentMedia As WMPLib.WMPMedia
        Private ReadOnly _settings As New WMPLib.WMPSettings
        Private ReadOnly _Ctlcontrols As WMPLib.WMPControls
        Private WithEvents PlayTimer As New Timer
        Private IsPlaying As Boolean

        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
        Public Event KeyDownEvent(ByVal sender As Object, ByVal e As _WMPOCXEvents_KeyDownEvent)
        Public Event MouseDownEvent(ByVal sender As Object, ByVal e As _WMPOCXEvents_MouseDownEvent)
        Public Event MouseMoveEvent(ByVal sender As Object, ByVal e As _WMPOCXEvents_MouseMoveEvent)

        Public Sub New()
            _Ctlcontrols = New WMPLib.WMPControls(Me)
            BackColor = Color.DimGray
            ForeColor = Color.White
        End Sub

        ' The designer's saved control state; this stand-in keeps none.
        Public Property OcxState() As AxHost.State
        Public Property uiMode() As String
        Public Property stretchToFit() As Boolean

        Public ReadOnly Property settings() As WMPLib.WMPSettings
            Get
                Return _settings
            End Get
        End Property

        Public ReadOnly Property Ctlcontrols() As WMPLib.WMPControls
            Get
                Return _Ctlcontrols
            End Get
        End Property

        ''' <summary>The loaded movie, or Nothing when the URL names no existing file.</summary>
        Public ReadOnly Property currentMedia() As WMPLib.WMPMedia
            Get
                Return _currentMedia
            End Get
        End Property

        Public Property URL() As String
            Get
                Return _URL
            End Get
            Set(ByVal value As String)
                StopPlaying()
                _URL = value
                _currentMedia = If(value <> "" AndAlso IO.File.Exists(value), New WMPLib.WMPMedia, Nothing)
                If value <> "" AndAlso _settings.autoStart Then StartPlaying()
            End Set
        End Property

        ' Playing is raised on the next tick, the end when the movie's length has run.
        Friend Sub StartPlaying()
            If _currentMedia Is Nothing OrElse PlayTimer.Enabled Then Return
            IsPlaying = False
            PlayTimer.Interval = 1
            PlayTimer.Enabled = True
        End Sub

        Friend Sub StopPlaying()
            PlayTimer.Enabled = False
            IsPlaying = False
            Invalidate()
        End Sub

        Private Sub PlayTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles PlayTimer.Tick
            If Not IsPlaying Then
                IsPlaying = True
                PlayTimer.Interval = WMPLib.WMPMedia.LengthMilliseconds
                Invalidate()
                RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(StatePlaying))
            Else
                StopPlaying()
                RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(StateMediaEnded))
            End If
        End Sub

        ' A playing movie shows as its file's name.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If IsPlaying Then
                TextRenderer.DrawText(e.Graphics, IO.Path.GetFileName(_URL), Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            RaiseEvent KeyDownEvent(Me, New _WMPOCXEvents_KeyDownEvent)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            RaiseEvent MouseDownEvent(Me, New _WMPOCXEvents_MouseDownEvent)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MouseMoveEvent(Me, New _WMPOCXEvents_MouseMoveEvent)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then StopPlaying()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
