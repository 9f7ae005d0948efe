' Stand-in for System.Windows.Forms.PrintPreviewDialog, compiled into the program (it wins over the
' framework's class of the same name): under Mono the dialog shows the preview, but its print button
' only writes a line on the console, and the preview leaves its own print controller on the document.
' This one shows the same preview control, and its print button prints the document on its printer
' through the StandardPrintController stand-in, as the dialog does on Windows.
Imports System.Drawing.Printing

Namespace Global.System.Windows.Forms

    Public Class PrintPreviewDialog
        Inherits Form

        Private ReadOnly Anteprima As New PrintPreviewControl With {.Dock = DockStyle.Fill}
        Private ReadOnly Barra As New ToolStrip
        Private WithEvents Stampa As New ToolStripButton("Stampa") With {.Name = "Stampa"}
        Private WithEvents Chiudi As New ToolStripButton("Chiudi") With {.Name = "Chiudi"}

        Public Sub New()
            Barra.Items.AddRange(New ToolStripItem() {Stampa, Chiudi})
            Controls.Add(Anteprima)
            Controls.Add(Barra)
            Text = "Anteprima di stampa"
            Size = New Global.System.Drawing.Size(800, 600)
        End Sub

        Public Property Document As PrintDocument
            Get
                Return Anteprima.Document
            End Get
            Set(ByVal value As PrintDocument)
                Anteprima.Document = value
            End Set
        End Property

        Private Sub Stampa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Stampa.Click
            If Document Is Nothing Then Return
            Document.PrintController = New StandardPrintController()
            Document.Print()
        End Sub

        Private Sub Chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Click
            Close()
        End Sub
    End Class

End Namespace
