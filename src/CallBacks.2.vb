Imports Gizmox.WebGUI.Forms

''' <summary>
''' Hooks the host sets. They are Shared, so one assignment applies to every instance and session in
''' the application domain.
''' </summary>
Public Class CallBacks
    ''' <summary>
    ''' Action que dispara o envio de email
    ''' </summary>
    Public Shared Property OnSendEmail As Func(Of SendEmailParam, String)

    Public Class SendEmailParam
        Public Property DestEmail As String
        Public Property Assunto As String
        Public Property Msg As String
    End Class

    ''' <summary>
    ''' Action que dispara a permissão para alteração
    ''' de password
    ''' </summary>
    Public Class OnChangePasswordParam
        Public Property User As System.Web.Security.MembershipUser
        Public Property UserNome As String
        Public Property IP As String
    End Class

    ''' <summary>
    ''' Action que dispara mensagens ao utilizador
    ''' </summary>
    Public Shared Property OnShowMessage As Action(Of Message)
    ''' <summary>
    ''' If this stays Nothing, ShowMessageBoxYesOrNo shows nothing and neither OnYes nor OnNo ever
    ''' runs.
    ''' </summary>
    Public Shared Property OnShowMessageYesOrNo As Action(Of MessageYesOrNo)
    Public Class Message
        Public Property Title As String
        Public Property Msg As String
    End Class
    Public Class MessageYesOrNo
        Inherits Message
        ''' <summary>
        ''' Passed through as the caller gave them, so either may be Nothing.
        ''' </summary>
        Public Property OnYes As Action
        Public Property OnNo As Action
    End Class
End Class
