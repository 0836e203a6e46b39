' Holds static, replaceable hooks that the host assigns so that message boxes and e-mail sending
' go to its own code, together with the parameter classes passed to them. Because the hooks are
' shared, one assignment serves every caller in the process. A hook that was never set is Nothing,
' and callers must check for that.
''' <summary>
''' Callbacks do WebForm galnevex, usados apenas com IoC
''' </summary>
Public Class CallBacks
    Public Class OnChangePasswordParam
        Public Property User As System.Web.Security.MembershipUser
        Public Property UserNome As String
        Public Property IP As String
    End Class
    ''' <summary>
    ''' OnSendEmail
    ''' </summary>
    ''' <returns>String.IsNullOrEmpty(rt)==false se houver erros</returns>
    Public Shared Property OnSendEmail As Func(Of SendEmailParam, String)
    Public Class SendEmailParam
        Public Property DestEmail As String
        Public Property Assunto As String
        Public Property Msg As String
    End Class

    Public Shared Property OnShowMessage As Action(Of Message)
    Public Class Message
        Public Property Title As String
        Public Property Msg As String
    End Class

    Public Shared Property OnShowMessageYesOrNo As Action(Of MessageYesOrNo)
    Public Class MessageYesOrNo
        Inherits Message

        Public Property OnYes As Action
        Public Property OnNo As Action
    End Class

End Class
