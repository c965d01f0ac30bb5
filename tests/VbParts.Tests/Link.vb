Imports System.IO
Imports SmartGen
''' <summary>
''' The controller stand-in on one end of a socat pty pair and the program's serial port open on the other
''' (the test run preloads the pty shim), or, with Cloud, the cloud server stand-in in front of it.
''' </summary>
Public Class Link
    Implements IDisposable
    Public ReadOnly Controller As Stubs.Controller
    Public Cloud As Stubs.CloudServer
    Public ReadOnly PortName As String
    Private ReadOnly Socat As Process
    Private ReadOnly Port As FileStream
    ''' <summary>
    ''' This counter is shared by all instances. Each cloud Link takes the next port, starting at
    ''' 18881, so two servers never listen on the same port.
    ''' </summary>
    Public Shared NextPort As Integer = 18880

    Public Sub New(ByVal Model As String, Optional ByVal UseCloud As Boolean = False)
        Controller = New Stubs.Controller(Model)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "hgm-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        ' socat creates two linked pseudo-terminals and puts links to them at a and b in the fresh
        ' directory. Raw mode with echo off passes every byte through unchanged.
        Socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & dir & "/a pty,raw,echo=0,link=" & dir & "/b") With {.UseShellExecute = False})
        ' Waits up to 100 times 20 ms, about two seconds, for both links to appear. If they never
        ' do, the open on the next line fails.
        For i As Integer = 1 To 100
            If File.Exists(dir & "/b") AndAlso File.Exists(dir & "/a") Then Exit For
            Threading.Thread.Sleep(20)
        Next
        ' A buffer size of 1 turns FileStream buffering off, so each byte moves as soon as it is
        ' read or written.
        Port = New FileStream(dir & "/b", FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        ' The serving thread is a background thread, so it cannot keep the test process alive. Its
        ' exceptions are dropped, for example when the port goes away in Dispose.
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Controller.Serve(Port)
                                          Catch ex As Exception
                                          End Try
                                      End Sub) With {.IsBackground = True}
        t.Start()
        ' ComPort is shared by all tests. SerialPort refuses a new PortName while it is open, so
        ' the port is closed first.
        If Common.ComPort.IsOpen Then Common.ComPort.Close()
        PortName = dir & "/a"
        Common.ComPort.PortName = PortName
        Common.ComPort.ReadTimeout = 300
        Common.ComPort.Open()
        ' These shared settings are reset to local mode at address 1, with no cancel left over
        ' from an earlier test.
        Common.ComStyle = 0
        Common.ModAddr = 1
        Common.CancelFlag = False
        If UseCloud Then
            NextPort += 1
            ' The server relays to this same Controller under id "1". Its locks record the HostId
            ' "test-pc".
            Cloud = New Stubs.CloudServer(Controller, "1", NextPort)
            Mod_HTTP.ServerUrl = "http://127.0.0.1:" & NextPort
            Mod_HTTP.ControllerId = "1"
            Mod_HTTP.HostId = "test-pc"
            Common.ComStyle = 4
        End If
    End Sub

    ''' <summary>
    ''' Dispose undoes the constructor: it closes the port, stops the server, puts ComStyle back to
    ''' 0, ends socat and releases the serving end.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Common.ComPort.Close()
        If Cloud IsNot Nothing Then Cloud.Dispose()
        Common.ComStyle = 0
        Socat.Kill()
        Port.Dispose()
    End Sub
End Class
