''' <summary>
''' Handed by JRecuperarPassword to its caller once the password was recovered.
''' </summary>
Public Class PasswordRecoveryResult
    Public Property Username As String
    Public Property Password As String
End Class
