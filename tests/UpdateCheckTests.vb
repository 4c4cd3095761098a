''' <summary>
''' Runs clsUpdateCheck against the update service stand-in, started on a free loopback port with a
''' catalog that each test writes, and with the install folder that the code derives from
''' Application.StartupPath. What the tests put there is removed afterwards.
''' </summary>
Public Class UpdateCheckTests
    Implements IDisposable

    Private ReadOnly strCatalogFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly strInstallFolder As String = Path.GetFullPath(System.Windows.Forms.Application.StartupPath & "\Reservationbook\")
    Private ReadOnly oService As Process
    Private ReadOnly oProxy As IWebProxy = WebRequest.DefaultWebProxy

    Public Sub New()
        ' The de-AT culture matches the format the service uses for file dates.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-AT", False)
        ' These shared module fields put the code in add-in mode, silent with no dialogs.
        ' strVersion "41|12" is also written into each catalog line by Serve, so the service's
        ' language and version filter matches.
        Standalone = False
        bolSilent = True
        NoInternetConnection = False
        strCompanyName = "Company"
        strVersion = "41|12"
        Directory.CreateDirectory(strCatalogFolder)
        ' The catalog starts empty, so each test lists only what it serves.
        File.WriteAllText(Path.Combine(strCatalogFolder, "updates.txt"), "")
        Dim iPort As Integer = FreePort()
        oService = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateService.exe"), iPort, strCatalogFolder)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The service prints its first line after the listener has started, so reading it waits
        ' until requests can be answered.
        oService.StandardOutput.ReadLine()
        ' Web requests go through the service as a proxy, so the service answers them whatever
        ' host they name.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & iPort)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The saved proxy is restored, because DefaultWebProxy is process-wide.
        WebRequest.DefaultWebProxy = oProxy
        oService.Kill()
        Directory.Delete(strCatalogFolder, True)
        If Directory.Exists(strInstallFolder) Then Directory.Delete(strInstallFolder, True)
    End Sub

    <Fact>
    Public Sub ListsNewAndNewerFilesAndPassesOverTheRest()
        Dim strVersion1 As String = GetType(clsUpdateCheck).Assembly.Location ' file version 1.0.0.0
        Dim strVersion2 As String = GetType(Xunit.Abstractions.ITest).Assembly.Location ' file version 2.0.0.0
        Serve("Neu.txt", "0")
        Install("Aelter.dll", strVersion1)
        Serve("Aelter.dll", "0", strVersion2)
        Install("Gleich.dll", strVersion1)
        Serve("Gleich.dll", "0", strVersion1)
        Install("Ohne.dll") ' no file version
        Serve("Ohne.dll", "0", strVersion1)
        Install("Spaeter.txt")
        File.SetLastWriteTime(Serve("Spaeter.txt", "0"), Now.AddDays(1))
        Install("Frueher.txt")
        File.SetLastWriteTime(Serve("Frueher.txt", "0"), Now.AddDays(-1))
        ' Marke.txt, served with importance "9", must not be listed, and the installed copy must
        ' be gone after the check.
        Dim strMarker As String = Install("Marke.txt")
        Serve("Marke.txt", "9")
        ' Reservations.exe is served, yet it must not be listed while Standalone is False.
        Serve("Reservations.exe", "0")

        Assert.True(New clsUpdateCheck().UpdatesAvailable(strCompanyName, "German", strVersion))
        Assert.Equal({"Neu.txt", "Aelter.dll", "Ohne.dll", "Spaeter.txt"}, Listed())
        Assert.False(File.Exists(strMarker))
    End Sub

    <Fact>
    Public Sub AnImportantUpdateIsTheOnlyOneListed()
        ' One entry at importance 1 among entries at 0 is listed alone. Adding one at 2 leaves
        ' only that one, even though Wichtig.txt is still served.
        Serve("Neu.txt", "0")
        Serve("Wichtig.txt", "1")
        Serve("Auch.txt", "0")

        Assert.True(New clsUpdateCheck().UpdatesAvailable(strCompanyName, "German", strVersion))
        Assert.Equal({"Wichtig.txt"}, Listed())

        Serve("Dringend.txt", "2")
        Assert.True(New clsUpdateCheck().UpdatesAvailable(strCompanyName, "German", strVersion))
        Assert.Equal({"Dringend.txt"}, Listed())
    End Sub

    <Fact>
    Public Sub AnEmptyListOrNoServiceGivesFalseAndSilentModeShowsNoDialog()
        ' An empty catalog gives False.
        Assert.False(New clsUpdateCheck().UpdatesAvailable(strCompanyName, "German", strVersion))

        ' No one listens on the new free port, so the request fails. The result is False, and in
        ' silent mode NoInternetConnection stays False.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & FreePort())
        Serve("Neu.txt", "0")
        Assert.False(New clsUpdateCheck().UpdatesAvailable(strCompanyName, "German", strVersion))
        Assert.False(NoInternetConnection)
    End Sub

    <Fact>
    Public Sub DownloadedUpdateIsInstalledAndTheReplacedFileKeptInBackup()
        Serve("Vorlage.txt", "0")
        ' The target lies in a subfolder, Data, to show that the update goes to the path passed
        ' in.
        Dim strTarget As String = Install("Data/Vorlage.txt")
        Dim oUpdateCheck As New clsUpdateCheck()

        ' GetUpdate downloads into the Updates folder. InstallUpdate then copies the download over
        ' the target, keeps the old file in Backup, and removes the download.
        Assert.True(oUpdateCheck.GetUpdate("Vorlage.txt"))
        Assert.Equal("neu", File.ReadAllText(strInstallFolder & "Updates/Vorlage.txt"))

        Assert.True(oUpdateCheck.InstallUpdate("Vorlage.txt", strTarget))
        Assert.Equal("neu", File.ReadAllText(strTarget))
        Assert.Equal("alt", File.ReadAllText(strInstallFolder & "Backup/Vorlage.txt"))
        Assert.False(File.Exists(strInstallFolder & "Updates/Vorlage.txt"))
    End Sub

    ''' <summary>
    ''' Lists a file in the catalog for the install folder, served with the text "neu" or as a copy of
    ''' strCopyOf, and returns its path on the server.
    ''' </summary>
    Private Function Serve(ByVal strName As String, ByVal strLevel As String, Optional ByVal strCopyOf As String = Nothing) As String
        Dim strFile As String = Path.Combine(strCatalogFolder, strName)
        If strCopyOf Is Nothing Then File.WriteAllText(strFile, "neu") Else File.Copy(strCopyOf, strFile)
        ' The fields are Language, Version, server name, installed name (the same), target folder,
        ' description and importance. The service sends the installed name first, so row 0 of
        ' AvailableUpdates holds it.
        File.AppendAllText(Path.Combine(strCatalogFolder, "updates.txt"), String.Join(vbTab, "German", strVersion, strName, strName, "Root", "Beschreibung", strLevel) & vbLf)
        Return strFile
    End Function

    ''' <summary>
    ''' Puts a file with the text "alt", or a copy of strCopyOf, into the install folder.
    ''' </summary>
    Private Function Install(ByVal strName As String, Optional ByVal strCopyOf As String = Nothing) As String
        Dim strFile As String = Path.Combine(strInstallFolder, strName)
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        If strCopyOf Is Nothing Then File.WriteAllText(strFile, "alt") Else File.Copy(strCopyOf, strFile)
        Return strFile
    End Function

    Private Shared Function Listed() As String()
        ' Dimension 1 of AvailableUpdates runs over the updates, so its length is their count. Row
        ' 0 holds each installed file name.
        Return Enumerable.Range(0, AvailableUpdates.GetLength(1)).Select(Function(i) AvailableUpdates(0, i)).ToArray()
    End Function

    Private Shared Function FreePort() As Integer
        Dim oListener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        oListener.Start()
        ' Stopping the listener frees the port. It is free at that moment but not reserved.
        FreePort = CType(oListener.LocalEndpoint, IPEndPoint).Port
        oListener.Stop()
    End Function
End Class
