Partial Public Class Principale

    Private Sub ToolStripMenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem33.Click
        Audio("Click")
        If controlli() = 0 Then
            ' One form serves both storages: it reads and saves the rates by TextBoxiContabilità.
            AliquoteIva.MdiParent = Me
            AliquoteIva.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The VAT rates read again as the start reads them, and from the remote database in its mode.
    ''' </summary>
    Friend Sub AggiornaIva()
        ImpostaIva()
        If TextBoxiContabilità.Text <> "0" Then iImpostaIva()
    End Sub

End Class
