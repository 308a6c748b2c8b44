''' <summary>
''' One test for each job, run against the stand-in sales server, which is started once in this
''' process on a free loopback port.
''' </summary>
Public Class VSSSOAPProviderTests

	''' <summary>
	''' Initialized once, on first use of the class, so every test shares one server in this
	''' process.
	''' </summary>
	Private Shared ReadOnly m_strUrl As String = StartSalesServer()

	Private Shared Function StartSalesServer() As String
		' Port 0 lets the system choose a free loopback port; the probe is stopped so that
		' SalesServer.Start can bind that same port.
		Dim probe As New TcpListener(IPAddress.Loopback, 0)
		probe.Start()
		Dim intPort As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
		probe.Stop()
		SalesServer.Start(intPort)
		' The server answers on any path and picks the action from the SOAPAction header, so this
		' path is only part of the URL.
		Return "http://localhost:" & intPort & "/WSVistaSalesSrvr.asmx"
	End Function

	Private Shared Function NewProxy() As WSVistaSalesSrvr.WSVistaSalesSrvr
		Return New WSVistaSalesSrvr.WSVistaSalesSrvr With {.Url = m_strUrl}
	End Function

	Private Shared Function NewRequest(CmdName As String) As VSSRequest
		Return New VSSRequest With {.ClientID = "client", .TransIdTemp = "trans", .CmdName = CmdName, .Param1 = "one", .Param6 = "six"}
	End Function

	<Fact>
	Public Sub InitSettingsAgainReachesTheSecondUrlAndReadsGzip()
		' Nothing is expected to listen on port 1, so a 0 result shows that InitSettings switched
		' the provider to the second URL.
		Dim provider As New VSSSOAPProvider("http://localhost:1/nothing", 1000)
		provider.InitSettings(m_strUrl, -1, True)
		Assert.Equal(0S, provider.Execute("Cmd"))
	End Sub

	<Fact>
	Public Sub ExecuteByNameSendsEveryFieldAndReplacesReturnData()
		Dim provider As New VSSSOAPProvider(m_strUrl, 5000)
		Dim strReturnData As String = "sent"
		Assert.Equal(0S, provider.Execute("Cmd", "client", "trans", "p1", "p2", "p3", "p4", "p5", "p6", strReturnData))
		' The server joins each field it received as Name=Value with ";", in order; the incoming
		' ReturnData "sent" is echoed last, and the echo then replaces it.
		Assert.Equal("ClientID=client;TransIdTemp=trans;CmdName=Cmd;Param1=p1;Param2=p2;Param3=p3;Param4=p4;Param5=p5;Param6=p6;ReturnData=sent", strReturnData)
		' An empty CmdName makes the server answer result 1.
		Assert.NotEqual(0S, provider.Execute("", ReturnData:=strReturnData))
	End Sub

	<Fact>
	Public Sub ExecuteRequestReturnsResponse()
		Dim response As VSSResponse = New VSSSOAPProvider(m_strUrl, 5000).Execute(NewRequest("Cmd"))
		Assert.Equal(0S, response.Result)
		' Param2 to Param5 are left Nothing in NewRequest and do not appear in the echo.
		Assert.Equal("ClientID=client;TransIdTemp=trans;CmdName=Cmd;Param1=one;Param6=six", response.ReturnData)
	End Sub

	<Fact>
	Public Sub ExecuteBatchAnswersEachRequestInOrder()
		' The second request has an empty CmdName, so only its response carries a nonzero result.
		Dim responses As VSSResponse() = New VSSSOAPProvider(m_strUrl, 5000).ExecuteBatch({NewRequest("First"), NewRequest("")})
		Assert.Equal(2, responses.Length)
		Assert.Contains("CmdName=First", responses(0).ReturnData)
		Assert.NotEqual(0S, responses(1).Result)
	End Sub

	<Fact>
	Public Sub GetVersionWithAndWithoutServerName()
		Dim proxy As WSVistaSalesSrvr.WSVistaSalesSrvr = NewProxy()
		' The server reports its own assembly version; GetVersionEx prefixes the server name and a
		' space.
		Dim strVersion As String = GetType(SalesServer.SalesServer).Assembly.GetName().Version.ToString()
		Assert.Equal(strVersion, proxy.GetVersion())
		Assert.Equal("Other " & strVersion, proxy.GetVersion("Other"))
	End Sub

	<Fact>
	Public Sub ExecuteOnNamedServer()
		Dim strReturnData As String = Nothing
		Assert.Equal(0S, NewProxy().Execute("Other", "client", "trans", "Cmd", "p1", Nothing, Nothing, Nothing, Nothing, Nothing, strReturnData))
		' ServerName comes first, and the parameters passed as Nothing are not echoed.
		Assert.Equal("ServerName=Other;ClientID=client;TransIdTemp=trans;CmdName=Cmd;Param1=p1", strReturnData)
	End Sub

	<Fact>
	Public Sub BeginEndPairs()
		Dim proxy As WSVistaSalesSrvr.WSVistaSalesSrvr = NewProxy()
		Dim strReturnData As String = Nothing
		Assert.Equal("Other " & proxy.GetVersion(), proxy.EndGetVersion(proxy.BeginGetVersion("Other", Nothing, Nothing)))
		Assert.Equal(proxy.GetVersion(), proxy.EndGetVersion1(proxy.BeginGetVersion1(Nothing, Nothing)))
		' "in" is sent as ReturnData, so it comes back last in the echo.
		Assert.Equal(0S, proxy.EndExecute(proxy.BeginExecute("client", "trans", "Cmd", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "in", Nothing, Nothing), strReturnData))
		Assert.Equal("ClientID=client;TransIdTemp=trans;CmdName=Cmd;ReturnData=in", strReturnData)
		Assert.Equal(0S, proxy.EndExecute1(proxy.BeginExecute1("Other", "client", "trans", "Cmd", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing), strReturnData))
		Assert.StartsWith("ServerName=Other;", strReturnData)
		Assert.Contains("CmdName=Cmd", proxy.EndExecute2(proxy.BeginExecute2(NewRequest("Cmd"), Nothing, Nothing)).ReturnData)
		Assert.Equal(2, proxy.EndExecuteBatch(proxy.BeginExecuteBatch({NewRequest("A"), NewRequest("B")}, Nothing, Nothing)).Length)
	End Sub

End Class
