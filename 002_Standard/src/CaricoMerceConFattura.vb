' Loads received invoices and warehouses into two combo boxes, shows the selected invoice's lines
' in a grid, and on the button click records each line as stock in the chosen warehouse. Load
' fills the Fatture and Magazzini lists in step with ComboBox1 and ComboBox2, so a selected index
' maps to a database ID. Selecting an invoice fills the grid and keeps each line's VAT rate in the
' row Tag. The click handler reads codes, quantities and prices back from the grid, not the
' database.
Imports System.Data.Common

''' <summary>
''' Carico con Fattura: the goods of a received invoice (FattureR, its lines in ContenutoFatturaR)
''' loaded into a warehouse. Each line's code is found in Merce by barcode or internal code; a code
''' Merce does not hold becomes a new item with the line's description, price and VAT. Every coded
''' line gets its CARICO movement. zCaricoMerceConFattura does the same on the MySQL server.
''' </summary>
Public Class CaricoMerceConFattura

    ''' <summary>
    ''' Invoice IDs in the same order as ComboBox1 items, so Fatture(ComboBox1.SelectedIndex) is the
    ''' selected invoice's ID.
    ''' </summary>
    Dim Fatture As New List(Of Integer)
    ''' <summary>
    ''' Warehouse IDs kept in the same order as the ComboBox2 items.
    ''' </summary>
    Dim Magazzini As New List(Of Integer)

    ''' <summary>
    ''' Every query in the form goes through this, so a subclass can override it to supply another
    ''' connection.
    ''' </summary>
    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    Private Sub CaricoMerceConFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error jumps to Errore; on success the code falls through to it with
        ' Err.Number 0, so nothing is reported.
        On Error GoTo Errore
        ' The LEFT JOIN keeps invoices with no ClienteFatturaR row; their null RagSociale shows as
        ' empty text through ToString.
        For Each riga As DataRow In LeggiRighe(Connessione(), "SELECT FattureR.ID,Numero,Giorno,Mese,Anno,RagSociale FROM FattureR LEFT JOIN ClienteFatturaR ON ClienteFatturaR.Fattura=FattureR.ID ORDER BY Anno DESC,Numero DESC").Rows
            Fatture.Add(riga(0))
            ComboBox1.Items.Add("N° " & riga(1) & " del " & riga(2) & "/" & riga(3) & "/" & riga(4) & " - " & riga(5).ToString)
        Next
        For Each riga As DataRow In LeggiRighe(Connessione(), "SELECT ID,Nome FROM Magazzino ORDER BY Nome").Rows
            Magazzini.Add(riga(0))
            ComboBox2.Items.Add(riga(1))
        Next
        ' A warehouse is preselected so Button1 can be enabled once an invoice has lines.
        If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        DataGridView1.Rows.Clear()
        For Each riga As DataRow In LeggiRighe(Connessione(), "SELECT CODICE,Descrizione,Quantità,PrezzoUni,AliquotaIVA FROM ContenutoFatturaR WHERE Fattura=@p0 ORDER BY ID", Fatture(ComboBox1.SelectedIndex)).Rows
            DataGridView1.Rows.Add(riga(0), riga(1), riga(2), riga(3))
            ' The VAT rate has no grid column, so it is kept in the row Tag and becomes
            ' Materiale.IVAConsigliata for new items.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Tag = riga(4)
        Next
        Button1.Enabled = DataGridView1.Rows.Count > 0 And ComboBox2.SelectedIndex >= 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        Dim cn As DbConnection = Connessione()
        ' The supplier name is the text after the first " - " of the combo text built in Load; if
        ' " - " starts at index 20, Substring(23) returns the rest.
        Dim fornitore As String = ComboBox1.Text.Substring(ComboBox1.Text.IndexOf(" - ") + 3)
        ' The result is Nothing when no supplier matches on company name, surname and name, and -1
        ' is then stored as FornitoreID.
        Dim fornitoreID As Object = LeggiValore(cn, "SELECT Fornitori.ID FROM Fornitori,ClienteFatturaR WHERE ClienteFatturaR.Fattura=@p0 AND Fornitori.RagioneSociale=ClienteFatturaR.RagSociale AND Fornitori.Cognome=ClienteFatturaR.Cognome AND Fornitori.Nome=ClienteFatturaR.Nome", Fatture(ComboBox1.SelectedIndex))
        For Each riga As DataGridViewRow In DataGridView1.Rows
            Dim codice As String = riga.Cells(0).Value.ToString
            ' Lines with a blank code get no movement.
            If codice = "" Then Continue For
            ' One code is checked against both the barcode and the internal code.
            Dim IDMerce As Object = LeggiValore(cn, "SELECT ID FROM Merce WHERE CODBAR=@p0 OR CODINT=@p1", codice, codice)
            If IDMerce Is Nothing Then
                EseguiComando(cn, "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,FornitoreNome,FornitoreID) VALUES (@p0,'',@p1,@p2,@p3,@p4)", codice, riga.Cells(1).Value, riga.Cells(3).Value, fornitore, If(fornitoreID, -1))
                ' The new item's ID is taken as the highest Merce ID and links the Materiale row
                ' and the movement.
                IDMerce = LeggiValore(cn, "SELECT max(ID) FROM Merce")
                EseguiComando(cn, "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,CodEsterno,IVAConsigliata,Merce) VALUES (@p0,'',0,@p1,'',@p2,@p3)", riga.Cells(1).Value, riga.Cells(3).Value, riga.Tag.ToString, IDMerce)
            End If
            ' The chosen warehouse fills both warehouse columns, and the picker's value is stored
            ' without its time.
            EseguiComando(cn, "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (@p0,@p1,'CARICO',@p2,@p3,@p4)", IDMerce, DateTimePicker1.Value.Date, riga.Cells(2).Value, Magazzini(ComboBox2.SelectedIndex), Magazzini(ComboBox2.SelectedIndex))
        Next
        RegistraOperazione(cn, "Movimento CARICO merce da Fattura " & ComboBox1.Text & " Magazzino: " & ComboBox2.Text)
        MsgBox("La merce è stata caricata.")
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
