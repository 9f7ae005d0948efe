Imports NUnit.Framework

' The start of the program as its user starts it again the next day: the one active user logged in by
' itself, the alarms left on while it was closed reported, the birthday reminder only when someone
' has a birthday.
<TestFixture>
Public Class Riavvio

    ' An inactive user stored before Mario, an alarm on for yesterday at 23:59, a client born on
    ' another day: Mario is the one logged in, the expired alarm is reported, no empty birthday box.
    <Test>
    Public Sub RiavvioConAllarmeScadutoIeriEUtenteDisattivato()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Utente (ID,Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES (0,'Anna','Neri','-','Dipendente','-','-','-','NO')")
            Sqlite("Database.mdb", "UPDATE Allarme SET OK=1,Data1='" & Date.Today.AddDays(-1).ToString("yyyy-MM-dd") & " 00:00:00',Ora1=23,Min1=59,Descrizione='Chiamare il laboratorio' WHERE ID=0")
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','" & Date.Today.AddMonths(6).ToString("1972-MM-dd") & " 00:00:00')")
            Chiudi(principale)
            AzzeraModulo("Principale")
            RispondiMessaggi(New List(Of String), DialogResult.Yes).Stop()
            messaggi.Clear()
            principale = Avvia()
            Assert.AreEqual("Mario", Casella(principale, "TextBox6").Text)
            CollectionAssert.Contains(messaggi, "ATTENZIONE!!!" & vbCr & "Ci sono degli allarmi che sono scaduti mentre il software non era attivo!")
            Assert.IsFalse(messaggi.Any(Function(m) m.StartsWith("Compleanni")), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
