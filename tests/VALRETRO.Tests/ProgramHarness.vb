Imports System.Collections
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports System.Drawing
Imports System.Windows.Forms
Imports VALRETRO

' The program's tests share one UI thread, the devices' serial lines and the Globals module.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program for a test as its start does: the module stand-in (stubs/start-devices.sh,
''' given the test's modulesim options) on five serial lines, VALRETRO_PORTS naming them, and
''' My.Forms.frmMain run by Application.Run on the one UI thread the tests share, until its Load
''' has finished and it is shown. Message boxes are answered as they show (MessageAnswer, the
''' button's index) and recorded in Messages; other dialogs go to DialogHandler, which must
''' close them. The device tools (stubs/devicetools) are on PATH and sounds go to a null
''' loudspeaker (stubs/alsa). The test host runs with MONO_IOMAP=all and
''' LD_PRELOAD=stubs/ptyserial/libptyserial.so (see test.sh).
''' <code>
''' Using p As New ProgramHarness("-m", "1,3", "-c", "1:sn=1234")
'''     p.SelectTab(5)
'''     p.SelectRow(p.Main.lstSettings1, 1)
'''     Assert.True(p.Run(Function() p.Main.pnlSettingsSystemInfo.Visible))
''' End Using
''' </code>
''' </summary>
Public NotInheritable Class ProgramHarness
    Implements IDisposable

    ''' <summary>The repository's root (where stubs/ lies).</summary>
    Public Shared ReadOnly RepoRoot As String = FindRepoRoot()

    ''' <summary>The running program's main form.</summary>
    Public ReadOnly Property Main As frmMain
    ''' <summary>The stand-in's folder: ch1..ch4 and bp (the program's ends), modulesim.log.</summary>
    Public ReadOnly Property RunFolder As String
    ''' <summary>Every message box shown, as "title|text", in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The index of the button pressed on message boxes.</summary>
    Public Property MessageAnswer As Integer = 0
    ''' <summary>Handles any other dialog that shows (keypad, numpad, load/save ...) and closes it.</summary>
    Public Property DialogHandler As Action(Of Form)

    Private ReadOnly Errors As New List(Of Exception)
    Private ReadOnly Shown As New ManualResetEventSlim()
    Private ReadOnly Closed As New ManualResetEventSlim()

    Private Shared ReadOnly Lock As New Object()
    Private Shared Jobs As BlockingCollection(Of Action)
    Private Shared Current As ProgramHarness

    ''' <summary>
    ''' Starts the stand-in with the given modulesim options (e.g. "-m", "1,3") and then the
    ''' program; throws what the start threw.
    ''' </summary>
    Public Sub New(ParamArray DeviceOptions() As String)
        RunFolder = Path.Combine(Path.GetTempPath(), "valretro-test-" & Path.GetRandomFileName())
        Dim Exports As String = Bash("stubs/start-devices.sh " & String.Join(" ", DeviceOptions), RunFolder)
        For Each Line As String In Exports.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim Pair() As String = Line.Replace("export ", "").Split({"="c}, 2)
            Environment.SetEnvironmentVariable(Pair(0), Pair(1))
        Next
        Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", Path.Combine(RepoRoot, "stubs", "alsa", "asound.conf"))
        Dim Tools As String = Path.Combine(RepoRoot, "stubs", "devicetools")
        If Not Environment.GetEnvironmentVariable("PATH").Contains(Tools) Then
            Environment.SetEnvironmentVariable("PATH", Tools & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If

        Current = Me
        Post(Sub()
                 Try
                     _Main = VALRETRO.My.MyProject.Forms.frmMain
                     AddHandler Main.Shown, Sub() Shown.Set()
                     Application.Run(Main)
                 Catch ex As Exception
                     Errors.Add(ex)
                 Finally
                     Shown.Set()
                     Closed.Set()
                 End Try
             End Sub)
        If Not Shown.Wait(TimeSpan.FromSeconds(60)) Then Errors.Add(New TimeoutException("the program did not show"))
        If Errors.Count > 0 Then Dispose()
    End Sub

    ''' <summary>Runs code on the UI thread and returns its result; fails when the UI thread is stuck for a minute.</summary>
    Public Function Run(Of T)(ByVal Code As Func(Of T)) As T
        Dim Pending As IAsyncResult = Main.BeginInvoke(Code)
        If Not Pending.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("the program's UI thread did not answer")
        Dim Result As T = CType(Main.EndInvoke(Pending), T)
        ThrowErrors()
        Return Result
    End Function

    ''' <summary>Runs code on the UI thread.</summary>
    Public Sub Run(ByVal Code As Action)
        Run(Function()
                Code()
                Return True
            End Function)
    End Sub

    ''' <summary>Waits, with the program running, until the condition (checked on the UI thread) holds.</summary>
    Public Sub WaitUntil(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 10)
        Dim Deadline As Date = Date.Now.AddSeconds(Seconds)
        Do Until Run(Condition)
            If Date.Now > Deadline Then Throw New TimeoutException("condition not met in " & Seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Selects a tab of tabMain as a tap does, once the tap debounce has passed.</summary>
    Public Sub SelectTab(ByVal Index As Integer)
        WaitUntil(Function() Not Main.tmrDebounce.Enabled)
        Run(Sub() Main.tabMain.SelectedTabIndex = Index)
    End Sub

    ''' <summary>Selects a row of a touch list as a tap does, once the tap debounce has passed.</summary>
    Public Sub SelectRow(ByVal List As EvreRex.TouchList.TouchList, ByVal Row As Integer)
        WaitUntil(Function() Not Main.tmrDebounce.Enabled)
        Run(Sub() List.SelectedIndex = Row)
    End Sub

    ''' <summary>Clicks a control (a button, a label) as a tap does, once the tap debounce has passed.</summary>
    Public Sub Click(ByVal Target As Control)
        WaitUntil(Function() Not Main.tmrDebounce.Enabled)
        Run(Sub() CallProtected(Target, "OnClick", EventArgs.Empty))
    End Sub

    ''' <summary>
    ''' Whether a tap can reach the whole of a control: it is shown, lies whole inside each of its
    ''' parents up to the 800x480 form, and no shown control above it at any level covers it.
    ''' </summary>
    Public Function OnScreen(ByVal Target As Control) As Boolean
        Return Run(Function()
                       Dim Bounds As Rectangle = Target.Bounds
                       Dim Child As Control = Target
                       Do While Child IsNot Main
                           Dim Parent As Control = Child.Parent
                           If Not Child.Visible OrElse Not Parent.ClientRectangle.Contains(Bounds) Then Return False
                           For Above As Integer = 0 To Parent.Controls.GetChildIndex(Child) - 1
                               If Parent.Controls(Above).Visible AndAlso Parent.Controls(Above).Bounds.IntersectsWith(Bounds) Then Return False
                           Next
                           Bounds.Offset(Parent.Location)
                           Child = Parent
                       Loop
                       Return Main.Bounds = New Rectangle(0, 0, 800, 480)
                   End Function)
    End Function

    ''' <summary>Presses and releases the mouse at a point of a control (on the UI thread).</summary>
    Public Shared Sub Press(ByVal Target As Control, ByVal Where As Point)
        CallProtected(Target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, Where.X, Where.Y, 0))
        CallProtected(Target, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, Where.X, Where.Y, 0))
    End Sub

    ''' <summary>
    ''' Taps the middle of a control through the window system as a finger does (xdotool on the
    ''' test's screen; on the UI thread, which takes the tap once it is idle again).
    ''' </summary>
    Public Shared Sub Touch(ByVal Target As Control)
        Dim Middle As Point = Target.PointToScreen(New Point(Target.Width \ 2, Target.Height \ 2))
        XDoTool("mousemove " & Middle.X & " " & Middle.Y & " click 1")
    End Sub

    ''' <summary>Types Text on the keyboard plugged into the device, as Touch taps.</summary>
    Public Shared Sub TypeKeys(ByVal Text As String)
        XDoTool("type " & Text)
    End Sub

    Private Shared Sub XDoTool(ByVal Arguments As String)
        Dim Info As New ProcessStartInfo("xdotool", Arguments) With {.UseShellExecute = False}
        Info.EnvironmentVariables.Remove("LD_PRELOAD")
        Using Tool As Process = Process.Start(Info)
            Tool.WaitForExit()
        End Using
        ' The window system has queued the input for the program before its UI thread is idle again.
        Thread.Sleep(100)
    End Sub

    ''' <summary>Taps the key of an on-screen keyboard that types Value (on the UI thread).</summary>
    Public Shared Sub Tap(ByVal Pad As EvreRex.Keyboard.KeyboardControl, ByVal Value As String)
        Dim Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        For Each Key As Object In CType(Pad.GetType().GetField("keys", Flags).GetValue(Pad), IEnumerable)
            If CStr(Key.GetType().GetField("Value", Flags).GetValue(Key)) = Value Then
                Dim Bounds As Rectangle = CType(Key.GetType().GetField("Bounds", Flags).GetValue(Key), Rectangle)
                ProgramHarness.Press(Pad, New Point(Bounds.X + Bounds.Width \ 2, Bounds.Y + Bounds.Height \ 2))
                Exit Sub
            End If
        Next
        Throw New ArgumentException("no key " & Value)
    End Sub

    ''' <summary>Closes the program, its serial lines and the stand-in; throws what the program threw.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim Failure As Exception = If(Errors.Count > 0, Errors(0), Nothing)
        If Main IsNot Nothing AndAlso Shown.IsSet AndAlso Not Closed.IsSet Then
            ' Open dialogs are answered or cancelled first, then the main form is closed.
            Dim Deadline As Date = Date.Now.AddSeconds(10)
            Do While Date.Now < Deadline
                Dim Dismissing As IAsyncResult = Main.BeginInvoke(New Func(Of Boolean)(AddressOf DismissDialogs))
                If Not Dismissing.AsyncWaitHandle.WaitOne(5000) OrElse Not CBool(Main.EndInvoke(Dismissing)) Then Exit Do
                Thread.Sleep(100)
            Loop
            Main.BeginInvoke(Sub()
                                 For Each Port As IO.Ports.SerialPort In {Main.ComPort1, Main.ComPort2, Main.ComPort3, Main.ComPort4, Main.ComBackPlane}
                                     If Port IsNot Nothing Then Port.Close()
                                 Next
                                 ' The form's timers are not in its components and would tick on in the next program.
                                 For Each Field As FieldInfo In GetType(frmMain).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(f) f.FieldType Is GetType(Windows.Forms.Timer))
                                     CType(Field.GetValue(Main), Windows.Forms.Timer)?.Stop()
                                 Next
                                 Main.Close()
                             End Sub)
            ' A UI thread that does not come back is left behind; the next program gets a new one.
            If Not Closed.Wait(TimeSpan.FromSeconds(20)) Then SyncLock Lock : Jobs = Nothing : End SyncLock
        End If
        Bash("stubs/stop-devices.sh " & RunFolder, RunFolder)
        Errors.Clear()
        If Failure IsNot Nothing Then Errors.Add(Failure)
        ThrowErrors()
    End Sub

    ''' <summary>Answers the open message box or cancels the open dialog; False when none is open.</summary>
    Private Function DismissDialogs() As Boolean
        For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not Open.Visible OrElse Open Is Main Then Continue For
            If TypeOf Open Is EvreRex.MessageBox.MessageBoxModal Then
                AnswerMessage(Open, 0)
            Else
                Open.DialogResult = DialogResult.Cancel
                Open.Hide()
            End If
            Return True
        Next
        Return False
    End Function

    Private Sub ThrowErrors()
        If Errors.Count > 0 Then
            Dim First As Exception = Errors(0)
            Errors.Clear()
            Throw New Exception("the program failed: " & First.ToString(), First)
        End If
    End Sub

    ''' <summary>
    ''' Between messages the UI thread answers what has opened: a message box gets its text
    ''' recorded and the button MessageAnswer pressed, another dialog goes to DialogHandler.
    ''' </summary>
    Private Shared Sub OnIdle(ByVal sender As Object, ByVal e As EventArgs)
        Dim Harness As ProgramHarness = Current
        If Harness Is Nothing Then Exit Sub
        For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not Open.Visible OrElse TypeOf Open Is frmMain Then Continue For
            If TypeOf Open Is EvreRex.MessageBox.MessageBoxModal Then
                Harness.Messages.Add(EvreRex.MessageBox.MessageBoxModal.Title & "|" & Open.Controls(0).Text)
                AnswerMessage(Open, Harness.MessageAnswer)
            ElseIf Open.Modal AndAlso Harness.DialogHandler IsNot Nothing Then
                Harness.DialogHandler.Invoke(Open)
            End If
        Next
    End Sub

    ''' <summary>Presses a button of an open message box.</summary>
    Private Shared Sub AnswerMessage(ByVal Box As Form, ByVal Button As Integer)
        Dim Panel As Control = Box.Controls(0)
        Dim Bounds As Rectangle = CType(Panel.GetType().GetMethod("GetButtonBounds", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Panel, New Object() {Button}), Rectangle)
        Press(Panel, New Point(Bounds.X + Bounds.Width \ 2, Bounds.Y + Bounds.Height \ 2))
    End Sub

    Private Shared Sub Post(ByVal Job As Action)
        SyncLock Lock
            If Jobs Is Nothing Then
                Dim Queue As New BlockingCollection(Of Action)
                Jobs = Queue
                Dim UiThread As New Thread(Sub()
                                               AddHandler Application.Idle, AddressOf OnIdle
                                               AddHandler Application.ThreadException, Sub(s, e) Current.Errors.Add(e.Exception)
                                               For Each Queued As Action In Queue.GetConsumingEnumerable()
                                                   Queued()
                                               Next
                                           End Sub)
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.IsBackground = True
                UiThread.Start()
            End If
            Jobs.Add(Job)
        End SyncLock
    End Sub

    Private Shared Sub CallProtected(ByVal Target As Object, ByVal Name As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {Args.GetType()}, Nothing).Invoke(Target, {Args})
    End Sub

    ''' <summary>Runs a bash command in the repository, without the preloaded library, and returns its output.</summary>
    Private Shared Function Bash(ByVal Command As String, ByVal DevicesRun As String) As String
        Dim Info As New ProcessStartInfo("bash", "-c """ & Command & """") With {
            .WorkingDirectory = RepoRoot, .UseShellExecute = False, .RedirectStandardOutput = True}
        Info.EnvironmentVariables.Remove("LD_PRELOAD")
        Info.EnvironmentVariables("VALRETRO_DEVICES_RUN") = DevicesRun
        Using Shell As Process = Process.Start(Info)
            Dim Output As String = Shell.StandardOutput.ReadToEnd()
            Shell.WaitForExit()
            If Shell.ExitCode <> 0 Then Throw New InvalidOperationException(Command & " failed (" & Shell.ExitCode & ")")
            Return Output
        End Using
    End Function

    ''' <summary>Two folders above this file as it was compiled (the tests may run from any output folder).</summary>
    Private Shared Function FindRepoRoot(<Runtime.CompilerServices.CallerFilePath> Optional ByVal ThisFile As String = "") As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(ThisFile), "..", ".."))
    End Function

End Class
