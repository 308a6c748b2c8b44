''' <summary>
''' One sales command as a message: the same fields that the string Execute sends.
''' </summary>
Public Class VSSRequest
	Public ClientID As String
	Public TransIdTemp As String
	Public CmdName As String
	Public Param1 As String
	Public Param2 As String
	Public Param3 As String
	Public Param4 As String
	Public Param5 As String
	Public Param6 As String
End Class
