''' <summary>
''' Starts the built RBUpdater.exe with mono, as Sub Main ends the process with End. Its proxy is a
''' TcpListener on a free loopback port, which reads the SOAP request and closes the connection.
''' </summary>
Public Class StartOptionsTests
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the system pick a free port. StartRBUpdater reads that port back to build
    ''' http_proxy.
    ''' </summary>
    Private ReadOnly oListener As New Sockets.TcpListener(IPAddress.Loopback, 0)
    Private oProcess As Process

    Public Sub New()
        oListener.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oListener.Stop()
        ' If a test fails before RBUpdater ends, Dispose kills the process so it doesn't outlive
        ' the test.
        If Not oProcess.HasExited Then oProcess.Kill()
    End Sub

    <Fact>
    Public Sub OptionsAreSentToTheServiceAndSilentModeEndsWithoutADialog()
        ' The request must carry "Sonnen Hof", so ChrW(1) in CN arrives as a space. MajorVersion
        ' 40T must arrive as Version "41T|".
        StartRBUpdater("/Mode=Silent /Standalone=True /MajorVersion=40T /CN=Sonnen" & ChrW(1) & "Hof /Language=English")
        Dim oAccept As Threading.Tasks.Task(Of Sockets.TcpClient) = oListener.AcceptTcpClientAsync()
        Assert.True(oAccept.Wait(TimeSpan.FromSeconds(60)), "no request arrived")

        Dim strRequest As String = ""
        Using oClient As Sockets.TcpClient = oAccept.Result
            oClient.ReceiveTimeout = 30000
            Dim oStream As Sockets.NetworkStream = oClient.GetStream()
            Dim aBuffer(4095) As Byte
            ' Reading stops at the closing envelope tag or when the peer closes (Read returns 0).
            ' The 30-second ReceiveTimeout makes a stalled read throw.
            Do Until strRequest.Contains("</soap:Envelope>")
                Dim n As Integer = oStream.Read(aBuffer, 0, aBuffer.Length)
                If n = 0 Then Exit Do
                strRequest &= Text.Encoding.UTF8.GetString(aBuffer, 0, n)
            Loop
        End Using

        Assert.Contains("<CN>Sonnen Hof</CN>", strRequest)
        Assert.Contains("<Language>English</Language>", strRequest)
        Assert.Contains("<Version>41T|</Version>", strRequest)
        ' The listener closes the connection without answering. In silent mode RBUpdater must then
        ' end by itself, without a dialog.
        Assert.True(oProcess.WaitForExit(60000), "RBUpdater did not end by itself")
    End Sub

    <Fact>
    Public Sub WithoutOptionsTheProgramEndsAtOnce()
        StartRBUpdater("")
        Assert.True(oProcess.WaitForExit(60000), "RBUpdater did not end")
        ' With no options, nothing may have connected to the proxy port.
        Assert.False(oListener.Pending())
    End Sub

    Private Sub StartRBUpdater(ByVal strOptions As String)
        Dim oStartInfo As New ProcessStartInfo("mono", String.Format("""{0}"" {1}", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RBUpdater.exe"), strOptions)) With {.UseShellExecute = False}
        ' MONO_IOMAP=all makes Mono accept backslash paths and differing letter case in file
        ' names.
        oStartInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        ' http_proxy sends RBUpdater's SOAP call to this test's listener.
        oStartInfo.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & CType(oListener.LocalEndpoint, IPEndPoint).Port
        oProcess = Process.Start(oStartInfo)
    End Sub
End Class
