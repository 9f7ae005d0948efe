Imports System.IO
Imports NUnit.Framework

' Sistema TS (Dati Attività STS, Invio da XML), a client's Situazione Pagamenti and Verifica
' Inventario, opened from their menu items by the logged-in administrator.
<TestFixture>
Public Class SistemaTSPagamentiEInventario

    ' Dati Attività STS with the options table still empty: SALVA OPZIONI saves the options chosen.
    <Test>
    Public Sub OpzioniSalvateConLaTabellaVuota()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "DELETE FROM SistemaTSOpzioni")
            Premi(principale, "DatiPropietarioToolStripMenuItem")
            Dim dati As Form = Modulo("SistemaTSdati")
            Attendi(Function() dati.Visible)
            CType(Casella(dati, "CheckBox12"), CheckBox).Checked = True ' AA (Altre Spese)
            CType(Casella(dati, "Button2"), Button).PerformClick() ' SALVA OPZIONI
            Attendi(Function() messaggi.Count >= 1)
            Assert.AreEqual({"Opzioni Salvate."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("0|1", Sqlite("Database.mdb", "SELECT OptAD,OptAA FROM SistemaTSOpzioni"))
    End Sub

    ' Invio da XML before the owner's Sistema TS data are saved: a valid file is shown, its operation
    ' read, and the owner's codes, still missing, marked as not matching.
    <Test>
    Public Sub InvioDaXMLSenzaDatiDelProprietarioMostraIlFile()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim fileXml As String = Path.Combine(Application.StartupPath, "scontrinoSTS.xml")
        File.WriteAllText(fileXml, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<precompilata>" & vbCrLf &
            "<proprietario>" & vbCrLf & "<codiceRegione>120</codiceRegione>" & vbCrLf & "<codiceAsl>201</codiceAsl>" & vbCrLf & "<codiceSSA>654321</codiceSSA>" & vbCrLf &
            "<cfProprietario>VRDGPP70C15F205N</cfProprietario>" & vbCrLf & "</proprietario>" & vbCrLf &
            "<documentoSpesa>" & vbCrLf & "<idSpesa>" & vbCrLf & "<pIva>01234567890</pIva>" & vbCrLf & "<dataEmissione>2026-03-05</dataEmissione>" & vbCrLf &
            "<numDocumentoFiscale>" & vbCrLf & "<dispositivo>2</dispositivo>" & vbCrLf & "<numDocumento>21</numDocumento>" & vbCrLf & "</numDocumentoFiscale>" & vbCrLf & "</idSpesa>" & vbCrLf &
            "<dataPagamento>2026-03-05</dataPagamento>" & vbCrLf & "<flagOperazione>I</flagOperazione>" & vbCrLf & "<cfCittadino>RSSMRA80A01H501U</cfCittadino>" & vbCrLf &
            "<voceSpesa>" & vbCrLf & "<tipoSpesa>AD</tipoSpesa>" & vbCrLf & "<importo>45.50</importo>" & vbCrLf & "</voceSpesa>" & vbCrLf & "</documentoSpesa>" & vbCrLf & "</precompilata>")
        Dim dialoghi As Timer = RispondiDialoghi(Function() fileXml)
        Try
            Premi(principale, "InvioDaXMLToolStripMenuItem")
            Dim xml As Form = Modulo("SistemaTSXML")
            Attendi(Function() xml.Visible AndAlso messaggi.Count >= 1)
            Assert.AreEqual({"Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS."}, messaggi.ToArray())
            CType(Casella(xml, "OpenFileDialog2"), OpenFileDialog).FileName = fileXml
            CType(Casella(xml, "Button19"), Button).PerformClick() ' Sfoglia...
            Assert.AreEqual(fileXml, Casella(xml, "TextBox45").Text)
            Assert.AreEqual("Operazione Primo Invio", Casella(xml, "Label54").Text)
            Assert.AreEqual("Codice Regione 120", Casella(xml, "CheckBox2").Text)
            Assert.IsFalse({"CheckBox2", "CheckBox3", "CheckBox8", "CheckBox10"}.Any(Function(c) CType(Casella(xml, c), CheckBox).Checked))
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try
    End Sub

    ' Situazione Pagamenti from the client's card, two instalments due: the second one chosen and
    ' marked FATTO; FATTO, pressed again after the list is reloaded, marks no other instalment.
    <Test>
    Public Sub FattoSegnaSoloLaRataScelta()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Sqlite("Database.mdb", "INSERT INTO Scadenzario (Data,Campo2,Datainserimento,Fatto,Cliente) SELECT d,'Rata','2026-01-05 00:00:00','N',ID FROM Anagrafica, (SELECT '2026-02-10 00:00:00' AS d UNION SELECT '2026-01-10 00:00:00')")
            CType(Casella(Clienti.ApriScheda(principale, False), "Button27"), Button).PerformClick()
            Dim pagamenti As Form = Modulo("SituazionePagamenti")
            Attendi(Function() pagamenti.Visible)
            Dim griglia As DataGridView = Casella(pagamenti, "DataGridView4")
            Assert.AreEqual(2, griglia.RowCount)
            griglia.CurrentCell = griglia.Rows(1).Cells(1)
            Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(1, 1))
            Dim fatto As Button = Casella(pagamenti, "Button6")
            fatto.PerformClick()
            fatto.PerformClick()
            Assert.AreEqual({"La scadenza è stata segnata come fatta."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("N" & vbLf & "S", Sqlite("Database.mdb", "SELECT Fatto FROM Scadenzario ORDER BY Data DESC"))
    End Sub

    ' Verifica Inventario with the base list Centrale and the control list Scaffale (5 RB2140): a
    ' second control list, Vetrina, made and chosen, RB2140 scanned in it twice (2, then 1). Scaffale
    ' keeps its 5.
    <Test>
    Public Sub SecondoElencoDiControlloTieneLeSueQuantita()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim verifica As Form = ApriVerifica(principale)
            Casella(verifica, "TextBox3").Text = "Vetrina"
            CType(Casella(verifica, "Button5"), Button).PerformClick()
            Scegli(verifica, "ComboBox2", 1)
            Assert.AreEqual("Vetrina", Casella(verifica, "TextBox6").Text)
            For Each quanti As Integer In {2, 1}
                Casella(verifica, "TextBox4").Text = "4006381333931"
                CType(Casella(verifica, "NumericUpDown1"), NumericUpDown).Value = quanti
                Chiama(verifica, "PictureBox1_Click")
            Next
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1|5.0" & vbLf & "2|3.0", Sqlite("Database.mdb", "SELECT IDElenco,CampoN1 FROM VerificaInventarioControllo WHERE CampoA1='4006381333931' ORDER BY IDElenco"))
    End Sub

    ' The same screen: the base list Centrale deleted (answered Yes); the control list Scaffale stays.
    <Test>
    Public Sub EliminaElencoBaseTieneIlControllo()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            CType(Casella(ApriVerifica(principale), "Button1"), Button).PerformClick()
            Assert.AreEqual({"Sicuro di voler Eliminare l'Elenco Base Selezionato?", "Elenco Base Eliminato!"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("0|0|1|1", Sqlite("Database.mdb", "SELECT (SELECT count(*) FROM VerificaInventarioElenchi),(SELECT count(*) FROM VerificaInventarioBase),(SELECT count(*) FROM VerificaControlloElenchi),(SELECT count(*) FROM VerificaInventarioControllo)"))
    End Sub

    ' Verifica Inventario opened on the base list Centrale (5 RB2140, 8 Astuccio) and the control
    ' list Scaffale (5 RB2140).
    Private Shared Function ApriVerifica(ByVal principale As Form) As Form
        Sqlite("Database.mdb", "INSERT INTO VerificaInventarioElenchi (ID,NomeElenco,DataElenco,NumeroElenco) VALUES (1,'Inv_Centrale','2026-01-31',1);" &
               "INSERT INTO VerificaInventarioBase (CODICE,CampoA1,CampoA3,CampoN1,IDElenco) VALUES ('1','4006381333931','RB2140',5,1),('2','8001234567897','Astuccio',8,1);" &
               "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoN1,CampoN2) VALUES ('1','4006381333931','RB2140',5,1),('2','8001234567897','Astuccio',8,1);" &
               "INSERT INTO VerificaControlloElenchi (ID,NomeElenco,DataElenco,NumeroElenco) VALUES (1,'Scaffale','2026-02-01',1);" &
               "INSERT INTO VerificaInventarioControllo (CODICE,CampoA1,CampoA3,CampoN1,IDElenco) VALUES ('1','4006381333931','RB2140',5,1)")
        Premi(principale, "VerificaInventarioToolStripMenuItem")
        Dim verifica As Form = Modulo("VerificaInventario")
        Attendi(Function() verifica.Visible)
        Assert.AreEqual("Scaffale", Casella(verifica, "TextBox6").Text)
        Return verifica
    End Function

End Class
