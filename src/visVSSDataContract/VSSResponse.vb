''' <summary>
''' The server's answer to one VSSRequest: what the string Execute gives back.
''' </summary>
Public Class VSSResponse
	Public Result As Short
	Public ReturnData As String
End Class
