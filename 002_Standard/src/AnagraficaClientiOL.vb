''' <summary>
''' Anagrafica On Line > Anagrafica nella Rete: the clients every shop of the network has sent
''' (Sincronizza Anagrafica) into AnagraficaOL of the network, searched by name.
''' </summary>
Public Class AnagraficaClientiOL

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim campo As String = "Cognome"
            If RadioButton2.Checked Then campo = "Nome"
            If RadioButton3.Checked Then campo = "RagioneSociale"
            Dim righe As DataTable = LeggiRighe(ConnessioneRete(), "SELECT NomeLocale,Cognome,Nome,RagioneSociale,Tel2,Cell1,DomCitta,Mail1 FROM AnagraficaOL" & Principale.TextBoxROL.Text & " WHERE " & campo & " LIKE @p0 ORDER BY Cognome,Nome", "%" & TextBox1.Text & "%")
            DataGridView1.Rows.Clear()
            For Each riga As DataRow In righe.Rows
                DataGridView1.Rows.Add(riga.ItemArray)
            Next
            Label2.Text = righe.Rows.Count & " clienti trovati nella rete"
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

End Class
