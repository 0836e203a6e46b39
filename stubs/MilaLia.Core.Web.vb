' Stand-in for MilaLia.Core.Web, the maker's base library for Visual WebGui screens, which cannot
' be had: the base form and control, the caller's IP, clearing a grid and the renderer's styling.
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms

Namespace MilaLia.Core.Web

    Public Class FormBase
        Inherits Form
    End Class

    Public Class UserControlBase
        Inherits UserControl
    End Class

    Namespace Extensions.UI

        Public Module General
            ''' <summary>
            ''' The address of the browser whose request drives the control. Outside a web request
            ''' the user sits at this machine.
            ''' </summary>
            <Extension>
            Public Function GetCallerIP(control As Control) As String
                Dim context = System.Web.HttpContext.Current
                Return If(context Is Nothing, Net.IPAddress.Loopback.ToString(), context.Request.UserHostAddress)
            End Function
        End Module

        Public Module DataGrids
            Public Sub Clear(dg As DataGridView)
                dg.Rows.Clear()
            End Sub
        End Module

    End Namespace

    Namespace Style
        Public Class Styler
            ''' <summary>Sends a control's changed template to the browser: the renderer's part, left out here.</summary>
            Public Shared Sub ForceApply(control As Control)
            End Sub
        End Class
    End Namespace

End Namespace
