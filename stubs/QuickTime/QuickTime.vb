' STAND-IN for the QuickTime ActiveX control and its check object, which can't be had here. It is
' no decoder: a movie is any existing file, shown as its name on black, with the fixed natural
' size and length below, and its end is raised from a Windows Forms timer as the real control
' raises it from its message loop. Only the members that the screen saver calls are here.
' This DLL beside the program means that QuickTime is installed; without it, it is not.

Namespace QuickTimeCheckObject

    ''' <summary>The object that the startup probe creates to find out whether QuickTime is installed.</summary>
    <System.Runtime.InteropServices.ProgId("QuickTimeCheckObject.QuickTimeCheck")> _
    Public Class QuickTimeCheck
    End Class

End Namespace

Namespace QTOControlLib

    Public Enum QTSizingModeEnum
        qtControlFitsMovie
        qtMovieFitsControlMaintainAspectRatio
    End Enum

End Namespace

Namespace QTOLibrary

    Public Enum QTEventClassesEnum
        qtEventClassStateChange
    End Enum

    Public Enum QTEventIDsEnum
        qtEventMovieDidEnd = 1835363940
    End Enum

    ''' <summary>The events that a movie's owner asked to hear of.</summary>
    Public Class QTEventListeners
        Private ReadOnly Listened As New List(Of KeyValuePair(Of QTEventClassesEnum, QTEventIDsEnum))

        Public Sub Add(ByVal EventClass As QTEventClassesEnum, ByVal EventID As QTEventIDsEnum)
            Listened.Add(New KeyValuePair(Of QTEventClassesEnum, QTEventIDsEnum)(EventClass, EventID))
        End Sub

        Friend Function Contains(ByVal EventClass As QTEventClassesEnum, ByVal EventID As QTEventIDsEnum) As Boolean
            Return Listened.Contains(New KeyValuePair(Of QTEventClassesEnum, QTEventIDsEnum)(EventClass, EventID))
        End Function
    End Class

    Public Class QTMovie
        Public Const NaturalWidth As Integer = 640
        Public Const NaturalHeight As Integer = 480
        Public Const LengthMilliseconds As Integer = 3000

        Friend ReadOnly FileName As String
        Private ReadOnly _EventListeners As New QTEventListeners
        Private WithEvents PlayTimer As New Timer
        Private Position As Integer
        Private StartedAt As DateTime

        ' Raised when playing starts or stops; Ended is True when the movie ran to its end.
        Friend Event StateChanged(ByVal Ended As Boolean)

        Friend Sub New(ByVal FileName As String)
            Me.FileName = FileName
        End Sub

        Public ReadOnly Property EventListeners() As QTEventListeners
            Get
                Return _EventListeners
            End Get
        End Property

        Friend ReadOnly Property IsPlaying() As Boolean
            Get
                Return PlayTimer.Enabled
            End Get
        End Property

        Public Sub Rewind()
            Dim WasPlaying As Boolean = IsPlaying
            PlayTimer.Enabled = False
            Position = 0
            If WasPlaying Then Play()
        End Sub

        Public Sub Play()
            If IsPlaying Then Return
            If Position >= LengthMilliseconds Then Position = 0
            StartedAt = DateTime.Now
            PlayTimer.Interval = LengthMilliseconds - Position
            PlayTimer.Enabled = True
            RaiseEvent StateChanged(False)
        End Sub

        Public Sub [Stop]()
            If Not IsPlaying Then Return
            PlayTimer.Enabled = False
            Position = Math.Min(LengthMilliseconds, Position + CInt((DateTime.Now - StartedAt).TotalMilliseconds))
            RaiseEvent StateChanged(False)
        End Sub

        Private Sub PlayTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles PlayTimer.Tick
            PlayTimer.Enabled = False
            Position = LengthMilliseconds
            RaiseEvent StateChanged(True)
        End Sub
    End Class

End Namespace

Namespace AxQTOControlLib

    Public Class _IQTControlEvents_QTEventEvent
        Public eventClass As Integer
        Public eventID As Integer

        Public Sub New(ByVal eventClass As Integer, ByVal eventID As Integer)
            Me.eventClass = eventClass
            Me.eventID = eventID
        End Sub
    End Class

    Public Class _IQTControlEvents_MouseDownEvent
    End Class

    Public Class _IQTControlEvents_MouseMoveEvent
    End Class

    Public Class AxQTControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private _URL As String = ""
        Private _Sizing As QTOControlLib.QTSizingModeEnum
        Private WithEvents _Movie As QTOLibrary.QTMovie

        Public Event QTEvent(ByVal sender As Object, ByVal e As _IQTControlEvents_QTEventEvent)
        Public Event MouseDownEvent(ByVal sender As Object, ByVal e As _IQTControlEvents_MouseDownEvent)
        Public Event MouseMoveEvent(ByVal sender As Object, ByVal e As _IQTControlEvents_MouseMoveEvent)

        Public Sub New()
            BackColor = Color.DimGray
            ForeColor = Color.White
        End Sub

        ' The designer's saved control state; this stand-in keeps none.
        Public Property OcxState() As AxHost.State
        Public Property MovieControllerVisible() As Boolean
        Public Property AutoPlay() As String = "false"

        Public ReadOnly Property Movie() As QTOLibrary.QTMovie
            Get
                Return _Movie
            End Get
        End Property

        ''' <summary>Loads the movie; a name that is no existing file throws, as the real control does.</summary>
        Public Property URL() As String
            Get
                Return _URL
            End Get
            Set(ByVal value As String)
                If value <> "" AndAlso Not IO.File.Exists(value) Then
                    Throw New IO.FileNotFoundException("The movie " & value & " can't be opened.", value)
                End If
                If _Movie IsNot Nothing Then _Movie.Stop()
                _URL = value
                _Movie = If(value = "", Nothing, New QTOLibrary.QTMovie(value))
                FitToMovie()
                Invalidate()
                If _Movie IsNot Nothing AndAlso String.Equals(AutoPlay, "true", StringComparison.OrdinalIgnoreCase) Then _Movie.Play()
            End Set
        End Property

        ''' <summary>qtControlFitsMovie gives the control the movie's size; the other mode keeps the size it is given.</summary>
        Public Property Sizing() As QTOControlLib.QTSizingModeEnum
            Get
                Return _Sizing
            End Get
            Set(ByVal value As QTOControlLib.QTSizingModeEnum)
                _Sizing = value
                FitToMovie()
            End Set
        End Property

        ''' <summary>Stops the movie and puts an empty one in its place.</summary>
        Public Sub CreateNewMovie()
            If _Movie IsNot Nothing Then _Movie.Stop()
            _URL = ""
            _Movie = New QTOLibrary.QTMovie(Nothing)
            Invalidate()
        End Sub

        Private Sub FitToMovie()
            If _Sizing = QTOControlLib.QTSizingModeEnum.qtControlFitsMovie AndAlso _Movie IsNot Nothing Then
                Size = New Size(QTOLibrary.QTMovie.NaturalWidth, QTOLibrary.QTMovie.NaturalHeight)
            End If
        End Sub

        Private Sub Movie_StateChanged(ByVal Ended As Boolean) Handles _Movie.StateChanged
            Invalidate()
            If Ended AndAlso _Movie.EventListeners.Contains(QTOLibrary.QTEventClassesEnum.qtEventClassStateChange, QTOLibrary.QTEventIDsEnum.qtEventMovieDidEnd) Then
                RaiseEvent QTEvent(Me, New _IQTControlEvents_QTEventEvent(QTOLibrary.QTEventClassesEnum.qtEventClassStateChange, QTOLibrary.QTEventIDsEnum.qtEventMovieDidEnd))
            End If
        End Sub

        ' A playing movie shows as its file's name.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _Movie IsNot Nothing AndAlso _Movie.IsPlaying Then
                TextRenderer.DrawText(e.Graphics, IO.Path.GetFileName(_Movie.FileName), Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            RaiseEvent MouseDownEvent(Me, New _IQTControlEvents_MouseDownEvent)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MouseMoveEvent(Me, New _IQTControlEvents_MouseMoveEvent)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _Movie IsNot Nothing Then _Movie.Stop()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
