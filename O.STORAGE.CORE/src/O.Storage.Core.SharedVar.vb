''' <summary>
''' Process-wide storage for a user name and user ID with plain get and set, no validation; distinct
''' from connect.UserID.
''' </summary>
Public Class SharedVariables
  Private Shared pUserName As String
  Private Shared pUserID As Integer

  Public Shared Property UserName() As String
    Get
      Return pUserName
    End Get
    Set(ByVal Value As String)
      pUserName = Value
    End Set
  End Property

  Public Shared Property UserID() As Integer
    Get
      Return pUserID
    End Get
    Set(ByVal Value As Integer)
      pUserID = Value
    End Set
  End Property
End Class
