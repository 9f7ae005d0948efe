Imports NUnit.Framework

' The shop site's sync loading only the missing pieces, the birthday search on MariaDB past a client
' with no birth date, and the stock that Carico Semplice shows on MariaDB for an item with no
' internal code.
<TestFixture>
Public Class EcommerceCompleanniEGiacenze

    ' Ordinazioni > e-commerce, Sincronizza: the shop site holds 10 frames, the 'ecommerce' warehouse 7;
    ' answered Yes, the load books the 3 missing, not all 10.
    <Test>
    Public Sub EcommerceSincronizzaCaricaLaDifferenza()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            MySqlEsegui("DROP DATABASE IF EXISTS ecommerce", "ecommerce")
            EseguiStub("mariadb", "start")
            MySqlEsegui("INSERT INTO negozio_hikashop_product (product_name,product_description,product_quantity,product_code) VALUES ('Montatura Rossa','',10,'8001');" &
                        "INSERT INTO negozio_hikashop_product_category (category_id,product_id) SELECT category_id,LAST_INSERT_ID() FROM negozio_hikashop_category WHERE category_name='Categorie'", "ecommerce")
            Sqlite("Database.mdb", "INSERT INTO Merce (ID,CODBAR,Campo1) VALUES (1,'8001','Montatura Rossa')")
            Premi(principale, "EcommerceToolStripMenuItem")
            Dim shop As Form = Modulo("ecommerce")
            Attendi(Function() shop.Visible)
            For Each valore As String() In {New String() {"TextBoxDBHost", "127.0.0.1"}, New String() {"TextBoxDBName", "ecommerce"}, New String() {"TextBoxDBUser", "ottica"},
                                            New String() {"TextBoxDBPass", "ottica"}, New String() {"TextBoxIkaShopTab", "negozio_"}}
                Casella(shop, valore(0)).Text = valore(1)
            Next
            shop.GetType().GetMethod("ProvaConnessione", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shop, Nothing)
            Sqlite("Database.mdb", "INSERT INTO Table20 (CODICE,CampoA1,CampoN1,CampoN2) VALUES ('1','8001',7," & Casella(shop, "TextBoxIDmagazzino").Text & ")")
            messaggi.Clear()
            CType(Casella(shop, "Button3"), Button).PerformClick()
        Finally
            Esci(principale)
        End Try
        StringAssert.EndsWith("Aumentare la Qtà Locale?", messaggi(0))
        Assert.AreEqual("CARICO|3", Sqlite("Database.mdb", "SELECT Tipologia,CAST(Quantita AS INTEGER) FROM Movimenti"), String.Join(" / ", messaggi))
        StringAssert.StartsWith("Movimento CARICO merce: 8001  Q.tà 3", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni ORDER BY ID DESC LIMIT 1"))
    End Sub

    ' Anagrafica Clienti on MariaDB, Compleanno: a client whose birth date was never given is passed
    ' over, and the one born on the day is found.
    <Test>
    Public Sub zAnagraficaClientiCompleannoSenzaDataDiNascita()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Bianchi','Luca',NULL),('','Rossi','Maria','1970-05-01 00:00:00')")
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("zAnagraficaClienti")
            Attendi(Function() registro.Visible)
            CType(Casella(registro, "DateTimePicker1"), DateTimePicker).Value = New Date(2026, 5, 1)
            CType(Casella(registro, "Button7"), Button).PerformClick()
            Dim griglia As DataGridView = Casella(registro, "DataGridView1")
            Assert.AreEqual("Rossi", String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value)), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Carico Semplice on MariaDB: two items with no internal code, each loaded in Vetrina; the barcode
    ' of the second typed, the stock shown is its own 2, not the first item's 5.
    <Test>
    Public Sub zCaricoMerceGiacenzaSenzaCodiceInterno()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("INSERT INTO Magazzino (ID,Nome) VALUES (1,'Centrale'),(2,'Vetrina');" &
                        "INSERT INTO Merce (ID,CODBAR,CODINT,Campo1) VALUES (1,'8001234567897','','Astuccio'),(2,'4006381333931','','Panno');" &
                        "INSERT INTO Materiale (Merce,IVAConsigliata) VALUES (1,'22'),(2,'22');" &
                        "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-10','CARICO',5,2,2),(2,'2026-01-10','CARICO',2,2,2)")
            Premi(principale, "ToolStripMenuItem1")
            Dim carico As Form = Modulo("zCaricoMerce")
            Attendi(Function() carico.Visible)
            Casella(carico, "TextBox1").Text = "4006381333931"
            Dim magazzini As ComboBox = Casella(carico, "ComboBox1")
            magazzini.SelectedIndex = magazzini.Items.IndexOf("Vetrina")
            Assert.AreEqual("2", Casella(carico, "TextBox14").Text, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
