''' <summary>
''' The clients listed in the register become the file of the APP Metodo (its ExportFileMetodoAPP).
''' </summary>
Public Class InvioPostMetodoAPPForm

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Click")
        AnagraficaClienti.ExportFileMetodoAPP()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
