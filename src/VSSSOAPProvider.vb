' Adapts VSSProvider to a SOAP web service. InitSettings, called directly or by the URL
' constructor, builds one configured proxy in m_SalesSrvr. Every Execute and ExecuteBatch overload
' then forwards its arguments to the matching proxy method and returns that result.
Imports visVSSDataContract
Imports visVSSSoap.WSVistaSalesSrvr

Public Class VSSSOAPProvider
	Inherits VSSProvider

	Private m_SalesSrvr As WSVistaSalesSrvr.WSVistaSalesSrvr
	Private m_strServerUrl As String
	Private m_intTimeoutInMillis As Integer

	''' <summary>
	''' Leaves m_SalesSrvr as Nothing, so InitSettings must run before any Execute call.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(URL As String, TimeoutInMillis As Integer, Optional EnableDecompression As Boolean = False)
		Me.InitSettings(URL, TimeoutInMillis, EnableDecompression)
	End Sub

	''' <summary>
	''' Each call replaces the proxy with a new one. The URL given here overrides the proxy's
	''' built-in localhost default, and Timeout is in milliseconds, so 30000 waits 30 seconds.
	''' </summary>
	Public Sub InitSettings(URL As String, Timeout As Integer, Optional EnableDecompression As Boolean = False)
		m_strServerUrl = URL
		m_intTimeoutInMillis = Timeout
		m_SalesSrvr = New WSVistaSalesSrvr.WSVistaSalesSrvr
		m_SalesSrvr.Url = m_strServerUrl
		m_SalesSrvr.Timeout = m_intTimeoutInMillis
		m_SalesSrvr.EnableDecompression = EnableDecompression
	End Sub

	'--------------------------------------------------------------------------

	Public Overloads Function Execute(ByVal MethodName As String, _
					Optional ByVal ClientId As String = Nothing,
					Optional ByVal TransIdTemp As String = Nothing,
					Optional ByVal Param1 As String = Nothing, _
					Optional ByVal Param2 As String = Nothing, _
					Optional ByVal Param3 As String = Nothing, _
					Optional ByVal Param4 As String = Nothing, _
					Optional ByVal Param5 As String = Nothing, _
					Optional ByVal Param6 As String = Nothing, _
					Optional ByRef ReturnData As String = Nothing) As Short

		' MethodName becomes the proxy's third argument, CmdName. ReturnData stays ByRef so the
		' server's reply reaches the caller.
		Execute = m_SalesSrvr.Execute(ClientId, TransIdTemp, MethodName, Param1, Param2, Param3, Param4, Param5, Param6, ReturnData)

	End Function

	Public Overloads Function Execute(ByVal VssRequest As VSSRequest) As VSSResponse
		Execute = m_SalesSrvr.Execute(VssRequest)
	End Function

	Public Overloads Function ExecuteBatch(ByVal VssRequest() As VSSRequest) As VSSResponse()
		ExecuteBatch = m_SalesSrvr.ExecuteBatch(VssRequest)
	End Function

End Class
