Imports System.Collections.Concurrent
Imports VALRETRO

''' <summary>
''' Remote control from a PC over the FTDI link: the test is the PC, on one end of a serial line
''' whose other end the program opens through the FTD2XX stand-in (VALRETRO_FTDI), and drives a
''' flow test on channel 1 while the module stand-in delivers.
''' </summary>
Public Class RemoteControlTests

    <Fact>
    Public Sub Pc_IdentifiesConfiguresStartsReadsAndIsRefused()
        Using Pc As New PcLink(), p As New ProgramHarness("-m", "1", "-c", "1:rate=360,sn=4242")
            Dim Identity As List(Of String) = Pc.Ask("*IDN?", 16)
            Assert.Equal({"SyraLor", "IPA-3400"}, Identity.Take(2))
            Assert.Equal({"Module 1", "Serial Number: 73194242"}, Identity.Skip(7).Take(2))
            Assert.Equal("", Identity(15))

            ' Three commands in one write, ended by CR, LF and CR LF; each is acknowledged.
            Assert.Equal({"", "", ""}, Pc.Ask("CH1:CONF:MODE:FLOW" & vbCr & "CH1:CONF:FLOW:FLOWRATE 360" & vbLf & "CH1:CONF:FLOW:DURATION 60", 3))
            Assert.Equal("Channel must be Primed first", Pc.Ask("CH1:KEY:START")(0))
            ' The operator primes channel 1 (Prime on the main menu's second list).
            p.SelectRow(p.Main.lstCmd2, 0)
            p.WaitUntil(Function() p.Main.Channels(0).Primed)
            Assert.Equal("", Pc.Ask("CH1:KEY:START")(0))

            Dim Seconds As String = "No Data Available"
            Dim Deadline As Date = Date.Now.AddSeconds(20)
            Do While Not IsNumeric(Seconds) OrElse CInt(Seconds) < 3
                Assert.True(Date.Now < Deadline, "no readings: " & Seconds)
                Threading.Thread.Sleep(250)
                Seconds = Pc.Ask("CH1:READ:SECONDS?")(0)
            Loop
            Assert.InRange(CSng(Pc.Ask("CH1:READ:AVGFLOW?")(0)), 350, 370)
            Assert.True(p.Run(Function() p.Main.Channels(0).Active))

            ' READ answers queries only: without "?" it is refused.
            Assert.Equal("??", Pc.Ask("CH1:READ:AVGFLOW")(0))
            Assert.Equal("", Pc.Ask("CH1:KEY:STOP")(0))
            Assert.False(p.Run(Function() p.Main.Channels(0).Active))
        End Using
    End Sub

    ''' <summary>
    ''' The PC: socat joins this test's pipes to a pseudo-terminal, which VALRETRO_FTDI names to
    ''' the program as its FTDI device while the test runs.
    ''' </summary>
    Private NotInheritable Class PcLink
        Implements IDisposable

        Private ReadOnly Device As String = Path.Combine(Path.GetTempPath(), "valretro-pc-" & Path.GetRandomFileName())
        Private ReadOnly Socat As Process
        Private ReadOnly Lines As New BlockingCollection(Of String)

        Public Sub New()
            Dim Info As New ProcessStartInfo("socat", "STDIO pty,raw,echo=0,link=" & Device) With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
            Info.EnvironmentVariables.Remove("LD_PRELOAD")
            Socat = Process.Start(Info)
            AddHandler Socat.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then Lines.Add(e.Data)
            Socat.BeginOutputReadLine()
            Dim Deadline As Date = Date.Now.AddSeconds(5)
            Do Until File.Exists(Device) OrElse Date.Now > Deadline
                Threading.Thread.Sleep(50)
            Loop
            Environment.SetEnvironmentVariable("VALRETRO_FTDI", Device)
        End Sub

        ''' <summary>Sends a command line and returns the reply's lines.</summary>
        Public Function Ask(ByVal Command As String, Optional ByVal Count As Integer = 1) As List(Of String)
            Socat.StandardInput.Write(Command & vbCrLf)
            Socat.StandardInput.Flush()
            Ask = New List(Of String)
            Dim Line As String = Nothing
            Do While Ask.Count < Count
                If Not Lines.TryTake(Line, 10000) Then Throw New TimeoutException(Command & ": " & String.Join("|", Ask))
                Ask.Add(Line)
            Loop
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Environment.SetEnvironmentVariable("VALRETRO_FTDI", Nothing)
            Socat.Kill()
            Socat.Dispose()
        End Sub
    End Class

End Class
