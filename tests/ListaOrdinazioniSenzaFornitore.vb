Imports NUnit.Framework

' Visualizza Ordinazioni (zVisualOrdinazione) on MariaDB after the switch, opened from its menu item
' as the user opens it, with the suppliers of Documenti.
<TestFixture>
Public Class ListaOrdinazioniSenzaFornitore

    ' Two orders of this year, each with its VAT rates: number 2 to Lenti Srl (Bianchi Mario), and
    ' number 1 whose supplier row is missing. Listing number 1 fails, and so does loading it with a
    ' click; after each, the supplier list is still filled and a click on number 2 loads it with no
    ' further error.
    <Test>
    Public Sub zListaOrdinazioniDopoUnOrdineSenzaFornitore()
        Documenti.Prova(True, Sub(principale, messaggi)
                                  MySqlEsegui("INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (2,1,1," & Now.Year & ",'Contanti','0,00','0,00','0,00','','60','NO',0,0);" &
                                              "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Città,Via,N,CAP,Piva,CF,Stato,Provincia,Intestazione) SELECT ID,'Lenti Srl','Bianchi','Mario','Roma','','','','','','','','CN' FROM Ordinazioni WHERE Numero=2;" &
                                              "INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (1,1,1," & Now.Year & ",'Contanti','0,00','0,00','0,00','','60','NO',0,0);" &
                                              "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) SELECT ID,4,10,20,22 FROM Ordinazioni;")
                                  Premi(principale, "ToolStripMenuItem60")
                                  Dim lista As Form = Modulo("zVisualOrdinazione")
                                  Assert.IsNotEmpty(messaggi, "the order without supplier")
                                  messaggi.Clear()
                                  IO.File.Delete(IO.Path.Combine(Application.StartupPath, "Error.log"))
                                  Dim griglia As DataGridView = Casella(lista, "DataGridView4")
                                  Assert.AreEqual("2|Bianchi Mario", String.Join("|", griglia.Rows(0).Cells(3).Value, griglia.Rows(0).Cells(griglia.ColumnCount - 1).Value))
                                  CollectionAssert.Contains(CType(Casella(lista, "ComboBox11"), ComboBox).Items, "Lenti Srl")
                                  Dim apri As Action = Sub()
                                                           griglia.CurrentCell = griglia.Rows(0).Cells(0)
                                                           Solleva(griglia, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
                                                           Assert.IsEmpty(messaggi, String.Join(" / ", messaggi))
                                                           Assert.AreEqual("Bianchi", Casella(lista, "TextBox19").Text)
                                                           Assert.AreEqual("Lenti Srl", CType(Casella(lista, "ComboBox11"), ComboBox).Text)
                                                       End Sub
                                  apri()
                                  Assert.AreEqual("1", griglia.Rows(1).Cells(3).Value)
                                  griglia.CurrentCell = griglia.Rows(1).Cells(0)
                                  Solleva(griglia, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
                                  Assert.IsNotEmpty(messaggi, "number 1 loaded")
                                  messaggi.Clear()
                                  IO.File.Delete(IO.Path.Combine(Application.StartupPath, "Error.log"))
                                  apri()
                              End Sub)
    End Sub

End Class
