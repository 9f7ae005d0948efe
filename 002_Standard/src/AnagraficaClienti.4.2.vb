' Adds event handlers to the form. One shows a fixed help message about three SMS marketing
' options, and another keeps Button15's enabled state matching Button9's. Timer1 makes Button17
' blink until the user clicks it; the click then opens a drop-down on the Principale form, stops
' Timer1 and passes "RegaliAnagrafica" to Principale.NovitàStop.
Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        Dim testo As String = ""
        testo = "Si dispone di 3 differenti tipologie di SMS Marketing:" & vbCrLf & vbCrLf
        testo &= "1) SMS da Modulo SMS" & vbCrLf
        testo &= "Un sistema che permette di mandare SMS ai propri clienti tramite il Modulo Agiuntivo SMS." & vbCrLf & vbCrLf
        testo &= "2) SMS da APP Metodo" & vbCrLf
        testo &= "E' possibile inviare gli SMS dall'APP Metodo per smartphone." & vbCrLf & vbCrLf
        testo &= "3) SMS da WEB (Campagna Marketing)" & vbCrLf
        testo &= "E' possibile inviare SMS a Nuovi Potenziali Clinti non presenti nel proprio database in una determinata area geografica." & vbCrLf & vbCrLf
        MsgBox(testo, MsgBoxStyle.Information, "Info SMS Marketing")

    End Sub

    Private Sub Button9_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Button9.EnabledChanged
        If Button9.Enabled = True Then
            Button15.Enabled = True
        Else
            Button15.Enabled = False
        End If
    End Sub

    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        Principale.ToolStripMenuItem61.ShowDropDown()
        ' Stopping here leaves Button17 in whichever colour the last tick set.
        Timer1.Stop()
        Principale.NovitàStop("RegaliAnagrafica")
    End Sub

    ''' <summary>
    ''' Each tick flips the colour and sets the delay before the next tick, so yellow shows for 500
    ''' ms, black shows for 1500 ms, and one blink cycle lasts 2 seconds.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If Button17.ForeColor = Color.Black Then
            Button17.ForeColor = Color.Yellow
            Timer1.Interval = 500
        Else
            Button17.ForeColor = Color.Black
            Timer1.Interval = 1500
        End If
    End Sub
End Class
