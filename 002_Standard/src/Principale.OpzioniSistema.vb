Partial Public Class Principale

    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click
        Audio("Click")
        If controlli() = 0 Then
            ' The options are read from the Access file in either mode, so one form serves both.
            OpzioniSistema.MdiParent = Me
            OpzioniSistema.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ' The options read again as the start reads them, once OpzioniSistema has saved them.
    Friend Sub RicaricaOpzioni()
        CaricaOpzioni()
    End Sub

End Class
