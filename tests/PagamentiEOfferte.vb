Imports System.IO
Imports NUnit.Framework

' Opzioni > Opzioni Documenti > Tipo Pagamento and Merce > Volantini Promozionali > Gestione
' Offerte, on the Access files and then on MariaDB (the z twins): a payment type is not renamed to
' a name another row has, and a new offer does not take the notes of the offer loaded before it.
<TestFixture>
Public Class PagamentiEOfferte

    ' Two payment types saved, the first picked in the grid and renamed to the second's name: the
    ' rename is refused as the save refuses a name already there, and both types stay.
    <Test>
    Public Sub TipoPagamentoNonRinominaConUnNomeGiaPresente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            For Each remoto As Boolean In {False, True}
                If remoto Then PassaAMySql(principale)
                EseguiSu(remoto, "DELETE FROM Pagamento")
                messaggi.Clear()
                Premi(principale, "ToolStripMenuItem32")
                Dim pagamenti As Form = Modulo(If(remoto, "zGestPagamento", "GestPagamento"))
                Attendi(Function() pagamenti.Visible)
                For Each nome As String In {"Contanti", "Bonifico"}
                    Casella(pagamenti, "TextBox2").Text = nome
                    Clic(pagamenti, "Button3")
                Next
                Dim griglia As DataGridView = Casella(pagamenti, "DataGridView1")
                griglia.CurrentCell = griglia(0, 0)
                Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
                Casella(pagamenti, "TextBox2").Text = "Bonifico"
                Clic(pagamenti, "Button2")
                Assert.AreEqual({"Pagamento salvato.", "Pagamento salvato.", "Il pagamento è già presente."}, messaggi.ToArray(), If(remoto, "MariaDB", "Access"))
                Assert.AreEqual("Contanti" & vbLf & "Bonifico", LeggiSu(remoto, "SELECT Nome FROM Pagamento ORDER BY ID"))
                pagamenti.Close()
            Next
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' An offer with notes loaded from the list, then a new offer made from a good of the catalogue
    ' and saved: the new offer has no notes.
    <Test>
    Public Sub GestioneOfferteNuovaOffertaSenzaLeNoteDellaPrecedente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            For Each remoto As Boolean In {False, True}
                If remoto Then PassaAMySql(principale)
                EseguiSu(remoto, "INSERT INTO Merce (CODBAR,Campo1) VALUES ('8001','Montatura Rossa');" &
                         "INSERT INTO OfferteVolantini (CodiceOfferta,Titolo,Titolo1,Codice1,prezz1,Titolo2,Codice2,prezz2,Titolo3,Codice3,prezz3,imgO,noteO) " &
                         "VALUES ('10001','Lenti a contatto','Lenti a contatto','8002',19.5,'','',0,'','',0,'','Solo a marzo')")
                messaggi.Clear()
                Premi(principale, "GestioneOfferteToolStripMenuItem")
                Dim offerte As Form = Modulo(If(remoto, "zGestioneOfferte", "GestioneOfferte"))
                Dim lista As DataGridView = Casella(offerte, "DataGridView2")
                lista.CurrentCell = lista.Rows(0).Cells(1)
                offerte.GetType().GetMethod("DataGridView2_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(offerte, {lista, New DataGridViewCellEventArgs(1, 0)})
                Assert.AreEqual("Solo a marzo", Casella(offerte, "TextBox87").Text)
                Casella(offerte, "TextBox1").Text = "Montatura"
                Clic(offerte, "Button4")
                Dim merce As DataGridView = Casella(offerte, "DataGridView1")
                merce.CurrentCell = merce.Rows(0).Cells(2)
                Clic(offerte, "Button2")
                Casella(offerte, "TextBox19").Text = "49,90"
                Clic(offerte, "Button7")
                Assert.AreEqual("Offerta Salvata", messaggi(0), If(remoto, "MariaDB", "Access"))
                Assert.AreEqual("Lenti a contatto|Solo a marzo" & vbLf & "Montatura Rossa|", LeggiSu(remoto, "SELECT Titolo,noteO FROM OfferteVolantini ORDER BY ID"), If(remoto, "MariaDB", "Access"))
                offerte.Close()
            Next
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
