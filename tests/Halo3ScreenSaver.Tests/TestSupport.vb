Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

' The forms share one X display and My.Settings: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>MyApplication as the program starts it, with its startup event raised for given arguments.</summary>
Friend Class TestApplication
    Inherits Global.Halo_3_Screen_Saver.My.MyApplication

    Public Function Start(ByVal ParamArray Args() As String) As Form
        OnStartup(New StartupEventArgs(New ReadOnlyCollection(Of String)(Args)))
        Return MainForm
    End Function
End Class

Friend Module TestSupport

    ''' <summary>Runs the message loop until the condition holds or the time is up; returns the condition.</summary>
    Public Function PumpUntil(ByVal Condition As Func(Of Boolean), Optional ByVal TimeoutMs As Integer = 10000) As Boolean
        Dim Deadline As DateTime = DateTime.Now.AddMilliseconds(TimeoutMs)
        Do Until Condition() OrElse DateTime.Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return Condition()
    End Function

    Public Sub Pump(ByVal Milliseconds As Integer)
        PumpUntil(Function() False, Milliseconds)
    End Sub

    ''' <summary>Runs the action; each open form that Found picks is handed to Handle from the message loop.</summary>
    Public Sub WhileRunning(ByVal Action As Action, ByVal Found As Func(Of Form, Boolean), ByVal Handle As Action(Of Form))
        Dim Watcher As New Timer With {.Interval = 100}
        AddHandler Watcher.Tick, Sub()
                                     For Each OpenForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                         If Found(OpenForm) Then Watcher.Stop() : Handle(OpenForm)
                                     Next
                                 End Sub
        Watcher.Start()
        Try
            Action()
        Finally
            Watcher.Dispose()
        End Try
    End Sub

    ''' <summary>Runs the action, answers the message box that it shows and returns the box's text.</summary>
    Public Function MessageShownBy(ByVal Action As Action) As String
        Dim Text As String = Nothing
        WhileRunning(Action, Function(f) f.GetType().Name = "MessageBoxForm",
                     Sub(f)
                         Text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                         f.Close()
                     End Sub)
        Return Text
    End Function

    ''' <summary>Real input from the X server, as a user gives it.</summary>
    Public Sub Xdotool(ByVal Arguments As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", Arguments) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Existing (empty) movie files with the given names, in a new folder.</summary>
    Public Function MovieFiles(ByVal ParamArray Names() As String) As String()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(Folder)
        Return Names.Select(Function(n)
                                Dim Path As String = IO.Path.Combine(Folder, n)
                                IO.File.WriteAllText(Path, "")
                                Return Path
                            End Function).ToArray()
    End Function

    Public Sub SetPlaylist(ByVal ParamArray Movies() As String)
        Halo_3_Screen_Saver.My.Settings.Playlist.Clear()
        Halo_3_Screen_Saver.My.Settings.Playlist.AddRange(Movies)
    End Sub

    ''' <summary>A copy of the folder that the tests run from, less the named files.</summary>
    Public Function CopyOfTestFolder(ByVal ParamArray Leaving() As String) As String
        Dim Copy As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(Copy)
        For Each File As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If Not Leaving.Contains(IO.Path.GetFileName(File)) Then IO.File.Copy(File, IO.Path.Combine(Copy, IO.Path.GetFileName(File)))
        Next
        Return Copy
    End Function

    ''' <summary>Runs the work on a T made in a new AppDomain that loads the program from the folder.</summary>
    Public Function InNewDomain(Of T As MarshalByRefObject)(ByVal Folder As String, ByVal Work As Func(Of T, String)) As String
        Dim Domain As AppDomain = AppDomain.CreateDomain(IO.Path.GetFileName(Folder), Nothing, New AppDomainSetup With {.ApplicationBase = Folder})
        Try
            Return Work(CType(Domain.CreateInstanceFromAndUnwrap(IO.Path.Combine(Folder, IO.Path.GetFileName(GetType(T).Assembly.Location)), GetType(T).FullName), T))
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Function

End Module
