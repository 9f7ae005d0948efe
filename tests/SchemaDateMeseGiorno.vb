Imports System.Globalization
Imports NUnit.Framework

' The start-up upgrade (Principale.AggiornaDB, as Schema runs it, on the program's Principale) on a
' shop's database that already holds an invoice and a quote, on a machine whose dates are written
' month first.
<TestFixture>
Public Class SchemaDateMeseGiorno

    ' An invoice and a quote of 20/9/2011: the VAT tables the upgrade makes give each its top rate of
    ' that day, 21.
    <Test>
    Public Sub AggiornaDBConDateMeseGiorno()
        For Each db As String In {"Database", "Upgrade"}
            CreaDatabase(db)
        Next
        Sqlite("Database.mdb", "INSERT INTO Fatture (ID,Numero,Giorno,Mese,Anno) VALUES (7,1,20,9,2011);" &
               "INSERT INTO Preventivi (ID,Numero,Giorno,Mese,Anno) VALUES (8,1,20,9,2011)")
        Dim messaggi As New List(Of String)
        Dim timer As Timer = RispondiMessaggi(messaggi, DialogResult.No)
        Dim cultura As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim form As Standard.Principale = Modulo("Principale")
        Try
            Casella(form, "TextBox5").Text = Application.StartupPath & "\Database.mdb"
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
            form.AggiornaDB()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
            timer.Stop()
            form.Dispose()
            AzzeraModulo("Principale")
        End Try
        Assert.IsEmpty(messaggi, "message boxes")
        Assert.AreEqual("7|21", Sqlite("Database.mdb", "SELECT IDFattura, IVA4 FROM IvaFatture"))
        Assert.AreEqual("8|21", Sqlite("Database.mdb", "SELECT IDFattura, IVA4 FROM IvaPreventivi"))
    End Sub

End Class
