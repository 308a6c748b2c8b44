''' <summary>
''' Runs one command on a sales server by name, as a VSSRequest and as a two-request batch, then
''' asks the server's version. Arguments: the server URL, a command name, up to six parameters.
''' </summary>
Module Example

	Sub Main(args As String())
		Dim strUrl As String = args(0)
		Dim strCmdName As String = If(args.Length > 1, args(1), "")
		Dim strParams(5) As String
		Array.Copy(args, 2, strParams, 0, Math.Min(Math.Max(args.Length - 2, 0), 6))

		Dim provider As New VSSSOAPProvider(strUrl, 10000)
		Dim strReturnData As String = Nothing
		Dim intResult As Short = provider.Execute(strCmdName, "example", "1", strParams(0), strParams(1), strParams(2), strParams(3), strParams(4), strParams(5), strReturnData)
		Console.WriteLine("Execute: " & intResult & " " & strReturnData)

		Dim request As New VSSRequest With {.ClientID = "example", .TransIdTemp = "2", .CmdName = strCmdName,
			.Param1 = strParams(0), .Param2 = strParams(1), .Param3 = strParams(2), .Param4 = strParams(3), .Param5 = strParams(4), .Param6 = strParams(5)}
		Dim response As VSSResponse = provider.Execute(request)
		Console.WriteLine("Execute(VSSRequest): " & response.Result & " " & response.ReturnData)
		For Each response In provider.ExecuteBatch({request, request})
			Console.WriteLine("ExecuteBatch: " & response.Result & " " & response.ReturnData)
		Next

		Console.WriteLine("GetVersion: " & (New WSVistaSalesSrvr.WSVistaSalesSrvr With {.Url = strUrl}).GetVersion())
	End Sub

End Module
