''' <summary>
''' The common base of the sales providers. It has no members: each provider offers its own calls.
''' </summary>
Public MustInherit Class VSSProvider
End Class
