Public Class UserUtil

  Public Shared Function GetUserName() As String
    If (TypeOf My.User.CurrentPrincipal Is System.Security.Principal.WindowsPrincipal) Then
      'User is using Windows Authentication. Identity.Name usually returns DOMAIN\user, 
      'so strip it to get the username alone.
      Dim parts As String() = Split(My.User.Name, "\")
      Dim username As String = parts(parts.Length - 1)
      Return username
    Else
      'User is using custom authentication. Identity.Name usually returns 
      'the user's name, so return it as is.
      Return My.User.Name
    End If
  End Function
End Class
