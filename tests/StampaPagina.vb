Imports NUnit.Framework

' A print holds its whole page, as the preview shows it: Prima Nota's print, made by its preview's print
' button on the printer stand-in, has the amounts of its right-hand columns and the totals at the
' bottom of the page.
<TestFixture>
Public Class StampaPagina

    <Test>
    Public Sub PrimaNotaStampaIImportiEITotali()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            Premi(principale, "ToolStripMenuItem35")
            Dim form As Form = Modulo("PrimaNota")
            Attendi(Function() form.Visible)
            For Each riga As String() In {New String() {"Vendita occhiali", "0", "122,00"}, New String() {"Luce", "1", "50,00"}}
                Casella(form, "TextBox3").Text = riga(0)
                CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = CInt(riga(1))
                Casella(form, "TextBox5").Text = riga(2)
                CType(Casella(form, "Button1"), Button).PerformClick() ' Inserisci
            Next
            CType(Casella(form, "Button4"), Button).PerformClick() ' Cerca
            pdf = StampaPdf(Sub() CType(Casella(form, "Button7"), Button).PerformClick()) ' Stampa
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
        Dim testo As String = TestoPdf(pdf(0))
        StringAssert.IsMatch("Vendita occhiali .* 122,00", testo)
        StringAssert.IsMatch("Luce .* 50,00", testo)
        StringAssert.IsMatch("Totale € +72 +Iva € +15,84", testo)
    End Sub

End Class
