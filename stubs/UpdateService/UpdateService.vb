' Stand-in for the update web service (clsUpdService.asmx) that RBUpdater's Update class calls with
' SOAP 1.1, document/literal, wrapped. Started as "mono UpdateService.exe PORT FOLDER", it listens on
' http://*:PORT/ and answers UpdateList and GetVersion from the catalog FOLDER/updates.txt and the
' files beside it. The catalog holds one update a line, tab-separated: Language, Version, file name
' on the server, installed file name, target folder, description, importance. Every company (CN) is
' served the same.
Module UpdateService
    Private Const ServiceNamespace As String = "http://www.updateservice.example/"
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private strFolder As String

    Sub Main(ByVal args() As String)
        strFolder = args(1)
        Dim oListener As New HttpListener()
        oListener.Prefixes.Add("http://*:" & args(0) & "/")
        oListener.Start()
        Console.WriteLine("Update service listening on port " & args(0) & " for " & strFolder)
        Do
            Dim oContext As HttpListenerContext = oListener.GetContext()
            Try
                Answer(oContext)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                oContext.Response.StatusCode = 500
            End Try
            oContext.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal oContext As HttpListenerContext)
        Dim oRequest As New XmlDocument()
        oRequest.Load(oContext.Request.InputStream)
        Dim oNames As New XmlNamespaceManager(oRequest.NameTable)
        oNames.AddNamespace("u", ServiceNamespace)
        Dim strOperation As String = oContext.Request.Headers("SOAPAction").Trim(""""c).Replace(ServiceNamespace, "")
        Dim oCall As XmlNode = oRequest.SelectSingleNode("//u:" & strOperation, oNames)
        If oCall Is Nothing Then
            oContext.Response.StatusCode = 404
            Exit Sub
        End If
        Dim Field = Function(strName As String) oCall.SelectSingleNode("u:" & strName, oNames)?.InnerText
        Select Case strOperation
            Case "UpdateList"
                Console.WriteLine("UpdateList " & Field("Language") & " " & Field("Version"))
                WriteResponse(oContext, strOperation, "UpdateListResult", UpdateList(Field("Language"), Field("Version")))
            Case "GetVersion"
                Console.WriteLine("GetVersion " & Field("FN"))
                Dim strFile As String = ServedFile(Field("FN"))
                If strFile Is Nothing Then
                    WriteResponse(oContext, strOperation, "ErrorMessage", "Die Datei " & Field("FN") & " ist auf dem Server nicht vorhanden.")
                Else
                    WriteResponse(oContext, strOperation, "GetVersionResult", Convert.ToBase64String(File.ReadAllBytes(strFile)), "ErrorMessage", "")
                End If
            Case Else
                oContext.Response.StatusCode = 404
        End Select
    End Sub

    ''' <summary>
    ''' Eight lines an update, in the order clsUpdateCheck reads them, joined by a line feed.
    ''' </summary>
    Private Function UpdateList(ByVal strLanguage As String, ByVal strVersion As String) As String
        Dim oLines As New List(Of String)
        For Each aEntry As String() In Catalog()
            If aEntry(0) <> strLanguage OrElse aEntry(1) <> strVersion Then Continue For
            Dim strFile As String = Path.Combine(strFolder, aEntry(2))
            Dim oInfo As New FileInfo(strFile)
            Dim strFileVersion As String = FileVersionInfo.GetVersionInfo(strFile).FileVersion
            If String.IsNullOrEmpty(strFileVersion) Then strFileVersion = "0"
            oLines.AddRange({aEntry(3), strFileVersion, oInfo.Length.ToString(), oInfo.LastWriteTime.ToString(New CultureInfo("de-AT")), aEntry(4), aEntry(5), aEntry(6), aEntry(2)})
        Next
        Return String.Join(vbLf, oLines)
    End Function

    ''' <summary>
    ''' The path of a file that the catalog lists by its name on the server and that is there, else
    ''' Nothing.
    ''' </summary>
    Private Function ServedFile(ByVal strName As String) As String
        Dim strFile As String = Path.Combine(strFolder, strName)
        If Catalog().Any(Function(aEntry) aEntry(2) = strName) AndAlso File.Exists(strFile) Then Return strFile
        Return Nothing
    End Function

    Private Function Catalog() As IEnumerable(Of String())
        Return From strLine In File.ReadAllLines(Path.Combine(strFolder, "updates.txt"))
               Select aEntry = strLine.Split(ControlChars.Tab)
               Where aEntry.Length >= 7
    End Function

    ''' <summary>
    ''' Writes the SOAP envelope with the operation's response element; aFields holds pairs of
    ''' element name and value.
    ''' </summary>
    Private Sub WriteResponse(ByVal oContext As HttpListenerContext, ByVal strOperation As String, ByVal ParamArray aFields() As String)
        Dim oBuffer As New MemoryStream()
        Using oWriter As XmlWriter = XmlWriter.Create(oBuffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            oWriter.WriteStartElement("soap", "Envelope", SoapNamespace)
            oWriter.WriteStartElement("Body", SoapNamespace)
            oWriter.WriteStartElement(strOperation & "Response", ServiceNamespace)
            For i As Integer = 0 To aFields.Length - 1 Step 2
                oWriter.WriteElementString(aFields(i), ServiceNamespace, aFields(i + 1))
            Next
            oWriter.WriteEndDocument()
        End Using
        oContext.Response.ContentType = "text/xml; charset=utf-8"
        oContext.Response.ContentLength64 = oBuffer.Length
        oBuffer.WriteTo(oContext.Response.OutputStream)
    End Sub
End Module
