' Adds a Control extension that tears down a control's whole child tree, disposing descendants
' depth-first before clearing and refreshing the parent.
Imports Gizmox.WebGUI.Forms

Module UIExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Sub DisposeChildren(ByVal control As Control)
        Try
            ' Copies the children into a list first, so disposing them cannot disturb the
            ' enumeration.
            Dim items = control.Controls.Cast(Of Control).ToList()

            For Each c As Control In items
                If c.HasChildren Then
                    DisposeChildren(c)
                End If
                Try
                    c.UnregisterClientAction()
                    c.Dispose()
                    c = Nothing
                Catch
                End Try
            Next

            control.Controls.Clear()
            control.Update()
        Catch
        End Try
    End Sub
End Module
