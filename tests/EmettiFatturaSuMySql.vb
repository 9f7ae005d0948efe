Imports NUnit.Framework

' Emetti Fattura on MariaDB (zInsFattura, after the switch).
<TestFixture>
Public Class EmettiFatturaSuMySql

    ' Once the quantity of a line just inserted is cleared, "Inserisci riga" is no longer enabled, so
    ' no line without a quantity can be added.
    <Test>
    Public Sub zInsFatturaRigaSenzaQuantita()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim fattura As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle, "ToolStripMenuItem11", "InsFattura")
            Fatture.Riga(fattura, "1", "Montatura", "100", "22", "0")
            Casella(fattura, "TextBox10").Text = ""
            Assert.IsFalse(CType(Casella(fattura, "Button5"), Button).Enabled, "Inserisci riga")
            Assert.AreEqual(1, CType(Casella(fattura, "DataGridView1"), DataGridView).RowCount)
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' Fatture OnLine on MariaDB: shop 1 of circuit C1 (of two shops) emits an invoice IMMEDIATA, which
    ' goes online with its shop columns. The module's licence and the internet check stay locked here,
    ' so the test starts behind them, as Fatture's test of the Access side does.
    <Test>
    Public Sub zFattureOnLineInvioDellaFattura()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            EseguiSu(True, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle)
            MySqlEsegui("INSERT INTO TABBloccoFatture (Circuito,Blocco,MaxNegozi) VALUES ('C1','0',2)", "fattureonline")
            For Each valore As String() In {New String() {"TextBoxFOL", "1"}, New String() {"TextBoxDominioFatture", "127.0.0.1"}, New String() {"TextBoxDataBaseFatture", "fattureonline"},
                                            New String() {"TextBoxUserFatture", "ottica"}, New String() {"TextBoxPassFatture", "ottica"}, New String() {"TextBoxCircuitoFatture", "C1"}, New String() {"TextBoxNegozioFatture", "1"}}
                Casella(principale, valore(0)).Text = valore(1)
            Next
            For Each passo As String In {"ControlloNMaxFatture", "BloccaFatture", "AggiornamentoFatture"}
                principale.GetType().GetMethod(passo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(principale, Nothing)
            Next
            messaggi.Clear()
            Dim fattura As Form = Apri("zInsFattura")
            CType(Casella(fattura, "ComboBox1"), ComboBox).SelectedIndex = 1
            Fatture.Riga(fattura, "1", "Montatura", "100", "22", "0")
            CType(Casella(fattura, "ComboBox4"), ComboBox).SelectedIndex = 0
            Clic(fattura, "Button2") ' IMMEDIATA
            Assert.IsTrue(fattura.IsDisposed, "closed after the upload: " & String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Assert.AreEqual("INS|1|0|Verdi|Montatura", MySqlLeggi("SELECT concat_ws('|',Operazione,Negozio1,Negozio2,Cognome,Descrizione) FROM Fatture JOIN ClienteFattura ON ClienteFattura.Fattura=Fatture.ID JOIN ContenutoFattura ON ContenutoFattura.Fattura=Fatture.ID", "fattureonline"))
    End Sub

End Class
