' Closes the list viewer form when Escape is pressed, by intercepting keys before the focused
' control handles them.
Namespace nspaceLannerix
Public Class frmVisorListadoClientes

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Only the bare Escape key matches, so Escape combined with Shift, Ctrl or Alt does not
        ' close the form.
        Select Case keyData
            Case Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Function

End Class
End Namespace
