' Provides stateless UI helpers. One extension recursively disposes a control's whole child tree.
' The message-box helpers go to the CallBacks hooks when those are set, and the integer helpers
' parse leniently. The message helpers read the CallBacks properties on every call, so a hook
' assigned later takes effect at once.
Imports Gizmox.WebGUI.Forms
Imports System.Runtime.CompilerServices

Module UIExtensions
    ''' <summary>
    ''' Tenta limpar os objetos, referidos pelos filhos de um control. Se tudo correr bem, remove
    ''' os filhos do control
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks>A limpeza do cache depende do Framework WebGui, usado pela DLL 'Gizmox.WebGUI.Forms'</remarks>
    <Extension> _
    Public Sub DisposeChildren(control As Gizmox.WebGUI.Forms.Control)
        Try
            ' Children are copied to a list first because disposing a child can change
            ' control.Controls, which would break enumeration over the live collection.
            Dim children = (From c As Gizmox.WebGUI.Forms.Control In control.Controls
                           Select c).ToList()

            For Each c In children
                ' Recursion runs before the child's own disposal, so the deepest descendants are
                ' released first.
                If c.HasChildren Then DisposeChildren(c)
                ' A failure on one child is ignored so the remaining siblings are still disposed.
                Try
                    c.UnregisterClientAction()
                    c.Dispose()
                    c = Nothing
                Catch
                End Try
            Next
            ' Reached only when nothing outside the inner Try threw; an outer failure skips Clear
            ' and Update without any notice.
            control.Controls.Clear()
            control.Update()
        Catch
        End Try
    End Sub
End Module


Public Class Utils 

    Public Shared Sub ShowMessageBox(msg As String, title As String) 
        If (CallBacks.OnShowMessage IsNot Nothing) Then
            CallBacks.OnShowMessage.Invoke(New CallBacks.Message() With { _
            .Title = title, _
            .Msg= msg _
            })

        Else 
            ' With no hook registered, falls back to the WebGUI message box with a single OK
            ' button.
            MessageBox.Show(msg, title, MessageBoxButtons.OK, True)
        End If
    End Sub

    Public Shared Sub ShowMessageBoxYesOrNo(msg As String, title As String, yes As Action, no As Action)
        ' There is no fallback here: if no hook is registered, nothing is shown and neither the
        ' yes nor the no action runs.
        If (CallBacks.OnShowMessageYesOrNo IsNot Nothing) Then
            CallBacks.OnShowMessageYesOrNo.Invoke(New CallBacks.MessageYesOrNo() With { _
            .Title = title, _
            .Msg = msg, _
            .OnYes = yes, _
            .OnNo = no _
            })
        
        End If


    End Sub

    Public Shared Function CInteger(Valor As String) As Integer
        Return CInteger(Valor, 0)
    End Function

    Public Shared Function IsInteger(Valor As String) As Boolean
        Return Integer.TryParse(Trim(Valor), 0)
    End Function

    Public Shared Function CInteger(Valor As String, ifCant As Integer) As Integer
        Dim Out As Integer = ifCant
        ' Trim allows padded input, so " 42 " returns 42, while "4.2", "abc", an out-of-range
        ' number or Nothing all return ifCant.
        If Not Integer.TryParse(Trim(Valor), Out) Then
            Return ifCant
        Else
            Return Out
        End If
    End Function

End Class
