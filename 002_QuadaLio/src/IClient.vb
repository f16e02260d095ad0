''' <summary>
''' Declares a client contract: Init takes credentials, Connect reports success, and Send turns
''' AccessApiArgs into a string result.
''' </summary>
Public Interface IClient
    Sub Init(ByVal username As String, ByVal password As String)
    Function Connect() As Boolean
    Function Send(ByVal apiArgs As AccessApiArgs) As String
    Function IsApiClient() As Boolean
    Sub MissingSend()
End Interface
