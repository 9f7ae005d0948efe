''' <summary>
''' Merce > Ricerca On Line > Cerca Merce nella Rete: the goods of every shop of the network, from
''' the stock each shop sends (Sincronizza Rete Merce) into TAB of its network, found by barcode or
''' description.
''' </summary>
Public Class CercaROL

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim campo As String = If(RadioButton2.Checked, "Descr", "CodBar")
            Dim righe As DataTable = LeggiRighe(ConnessioneRete(), "SELECT NomeLocale,CodBar,Descr,Qt,Data FROM `TAB" & Principale.TextBoxROL.Text & "` WHERE " & campo & " LIKE @p0 ORDER BY CodBar,NomeLocale", "%" & TextBox1.Text & "%")
            DataGridView1.Rows.Clear()
            For Each riga As DataRow In righe.Rows
                DataGridView1.Rows.Add(riga(0), riga(1), riga(2), riga(3), If(IsDBNull(riga(4)), "", CDate(riga(4)).ToShortDateString))
            Next
            Label2.Text = righe.Rows.Count & " articoli trovati nella rete"
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

End Class
