' Stand-in for System.Drawing.Printing.StandardPrintController, compiled into the program (it wins over
' the framework's class of the same name): on the printer's page Mono's libgdiplus takes the place of a
' string in points, while lines, rectangles and images take theirs, as on Windows, in hundredths of an
' inch, so every text past 72 % of the page's width or height fell off the page. This one prints through
' Mono's own controller and measures each page in points scaled by 0.72: one unit is a hundredth of an
' inch for text, lines and images alike, and the text has the size it has in the print preview.
Imports System.Drawing.Drawing2D

Namespace Global.System.Drawing.Printing

    Public Class StandardPrintController
        Inherits PrintController

        ' Mono's own controller, which sends the pages to the printer.
        Private ReadOnly Stampante As PrintController = CType(Activator.CreateInstance(GetType(PrintController).Assembly.GetType("System.Drawing.Printing.StandardPrintController")), PrintController)

        Public Overrides Sub OnStartPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs)
            Stampante.OnStartPrint(document, e)
        End Sub

        Public Overrides Function OnStartPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs) As Graphics
            Dim pagina As Graphics = Stampante.OnStartPage(document, e)
            pagina.PageUnit = GraphicsUnit.Point
            pagina.Transform = New Matrix(0.72F, 0, 0, 0.72F, 0, 0)
            Return pagina
        End Function

        Public Overrides Sub OnEndPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs)
            Stampante.OnEndPage(document, e)
        End Sub

        Public Overrides Sub OnEndPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs)
            Stampante.OnEndPrint(document, e)
        End Sub
    End Class

End Namespace
