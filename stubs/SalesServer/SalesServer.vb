''' <summary>
''' A plain stand-in for the sales server, which can't be had here. It answers the six SOAP 1.1
''' actions of the WSVistaSalesSrvr proxy on loopback, on any path, and computes each answer from
''' the request it reads.
''' </summary>
Public Module SalesServer

	Private ReadOnly m_nsSoap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
	Private ReadOnly m_nsService As XNamespace = "http://salesserver.example/webservices/wsvistasalessrvr"
	Private ReadOnly m_nsMessage As XNamespace = "http://salesserver.example/webservices/wsvistasalessrvr/VSSMessage.xsd"
	Private ReadOnly m_strVersion As String = GetType(SalesServer).Assembly.GetName().Version.ToString()

	''' <summary>
	''' Takes the port as its one argument, 8080 when none is given, and runs until stopped.
	''' </summary>
	Public Sub Main(args As String())
		Dim intPort As Integer = If(args.Length > 0, CInt(args(0)), 8080)
		Start(intPort)
		Console.WriteLine("Sales server stand-in listening on http://localhost:" & intPort & "/")
		Thread.Sleep(Timeout.Infinite)
	End Sub

	''' <summary>
	''' Listens on loopback at Port and answers each request in turn on a background thread, for as
	''' long as the process runs.
	''' </summary>
	Public Sub Start(Port As Integer)
		Dim listener As New HttpListener
		listener.Prefixes.Add("http://localhost:" & Port & "/")
		listener.Start()
		Dim listenThread As New Thread(
			Sub()
				While True
					Answer(listener.GetContext())
				End While
			End Sub)
		listenThread.IsBackground = True
		listenThread.Start()
	End Sub

	''' <summary>
	''' Answers with the action's reply, or with HTTP 500 and a SOAP Fault when the action is unknown
	''' or the body can't be read. The reply is gzip-compressed where the request accepts gzip.
	''' </summary>
	Private Sub Answer(Context As HttpListenerContext)
		Dim reply As XElement
		Try
			Dim request As XElement = XDocument.Load(Context.Request.InputStream).Root.Element(m_nsSoap + "Body").Elements().First()
			Dim strAction As String = Context.Request.Headers("SOAPAction").Trim(""""c)
			reply = Respond(strAction.Substring(strAction.LastIndexOf("/"c) + 1), request)
		Catch ex As Exception
			Context.Response.StatusCode = 500
			reply = New XElement(m_nsSoap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message))
		End Try
		Context.Response.ContentType = "text/xml; charset=utf-8"
		Dim output As Stream = Context.Response.OutputStream
		If (Context.Request.Headers("Accept-Encoding") & "").Contains("gzip") Then
			Context.Response.AddHeader("Content-Encoding", "gzip")
			output = New GZipStream(output, CompressionMode.Compress)
		End If
		Using output
			Call New XElement(m_nsSoap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", m_nsSoap), New XElement(m_nsSoap + "Body", reply)).Save(output)
		End Using
		Context.Response.Close()
	End Sub

	Private Function Respond(Action As String, Request As XElement) As XElement
		Dim ns As XNamespace = m_nsService
		Select Case Action
			Case "GetVersion"
				Return New XElement(ns + "GetVersionResponse", New XElement(ns + "GetVersionResult", m_strVersion))
			Case "GetVersionEx"
				Return New XElement(ns + "GetVersionExResponse", New XElement(ns + "GetVersionExResult", CStr(Request.Element(ns + "ServerName")) & " " & m_strVersion))
			Case "Execute", "ExecuteEx"
				Dim response As VSSResponse = Run(Request.Elements())
				Return New XElement(ns + (Action & "Response"), New XElement(ns + (Action & "Result"), response.Result), New XElement(ns + "ReturnData", response.ReturnData))
			Case "ExecuteXML"
				Return New XElement(ns + "ExecuteXMLResponse", Serialize(Run(Request.Element(m_nsMessage + "VSSRequest").Elements()), m_nsMessage + "VSSResponse"))
			Case "ExecuteBatch"
				Dim responses As VSSResponse() = Request.Element(ns + "Requests").Elements().Select(Function(r) Run(r.Elements())).ToArray()
				Return New XElement(ns + "ExecuteBatchResponse", Serialize(responses, ns + "ExecuteBatchResult"))
		End Select
		Throw New InvalidOperationException("Unknown SOAP action: " & Action)
	End Function

	''' <summary>
	''' A command with a CmdName gets result 0 and a ReturnData that lists each field received, as
	''' Name=Value; an empty CmdName gets result 1 and a message.
	''' </summary>
	Private Function Run(Fields As IEnumerable(Of XElement)) As VSSResponse
		Dim response As New VSSResponse
		If String.IsNullOrEmpty(CStr(Fields.FirstOrDefault(Function(f) f.Name.LocalName = "CmdName"))) Then
			response.Result = 1
			response.ReturnData = "No command name was given."
		Else
			response.ReturnData = String.Join(";", Fields.Select(Function(f) f.Name.LocalName & "=" & f.Value))
		End If
		Return response
	End Function

	Private Function Serialize(Value As Object, Name As XName) As XElement
		Dim document As New XDocument
		Using writer = document.CreateWriter()
			Call New XmlSerializer(Value.GetType(), New XmlRootAttribute(Name.LocalName) With {.Namespace = Name.NamespaceName}).Serialize(writer, Value)
		End Using
		Return document.Root
	End Function

End Module
