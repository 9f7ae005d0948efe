Imports System.IO
Imports NUnit.Framework

' Contabilità > Numerazioni/Date with the document type switched after a pick, and Modifica Dati
' Utente for a user whose name has an apostrophe: on the Access files and, where a z twin has the
' same step, on MariaDB after the switch.
<TestFixture>
Public Class NumerazioniEModificaUtente

    ' Invoice 1 of 10 March 2025 picked, then the DDT type chosen and Modifica pressed: nothing is
    ' selected in the DDT list, so DDT 7 of 5 June 2025 keeps its number and date.
    <Test>
    Public Sub NumerazioniDateTipoCambiatoDopoLaScelta()
        TipoCambiato(False)
    End Sub

    <Test>
    Public Sub zNumerazioniDateTipoCambiatoDopoLaScelta()
        TipoCambiato(True)
    End Sub

    Private Shared Sub TipoCambiato(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaFattura &
                                                  "INSERT INTO DDT (Numero,Giorno,Mese,Anno,Pagamento) VALUES (7,5,6,2025,'Contanti');", "NumerazioniDateToolStripMenuItem", "NumerazioniDateContabilità")
            CType(Casella(form, "RadioButton1"), RadioButton).Checked = True ' Fatture
            CType(Casella(form, "CheckBox1"), CheckBox).Checked = True
            CType(Casella(form, "NumericUpDown1"), NumericUpDown).Value = 2025
            Clic(form, "Button2") ' RICERCA
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            lista.CurrentCell = lista.Rows(0).Cells(1)
            Solleva(lista, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
            CType(Casella(form, "RadioButton2"), RadioButton).Checked = True ' DDT
            Assert.AreEqual("7", lista.Rows(0).Cells(4).Value)
            Clic(form, "Button1") ' Modifica
            Assert.AreEqual({"Nessun elemento selezionato!"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("7|5|6|2025", Fatture.Leggi(remoto, "SELECT Numero,Giorno,Mese,Anno FROM DDT"))
    End Sub

    ' Modifica Dati Utente: D'Amico picked and his password given, a new password saved. The data
    ' are saved and the log names him.
    <Test>
    Public Sub ModificaUtenteConApostrofoNelNome()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('D''Amico','Neri','pyge66','Dipendente','-','-','-','SI')")
            Premi(principale, "ToolStripMenuItem50")
            Dim modifica As Form = Modulo("ModificaUtente")
            Attendi(Function() modifica.Visible)
            Dim utenti As ComboBox = Casella(modifica, "ComboBox2")
            utenti.SelectedIndex = utenti.Items.IndexOf("D'Amico")
            Casella(modifica, "TextBox9").Text = "luca22"
            Clic(modifica, "Button2")
            Casella(modifica, "TextBox3").Text = "damico12"
            Casella(modifica, "TextBox4").Text = "damico12"
            Clic(modifica, "Button1")
            Assert.AreEqual("Dati Modificati", Casella(modifica, "TextBox8").Text, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Modificato l'Utente: D'Amico in D'Amico con il ruolo di Dipendente|Mario", Sqlite("Database.mdb", "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE 'Modificato l%'"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
