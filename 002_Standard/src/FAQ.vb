''' <summary>
''' Fills a three-column DataGridView with fourteen fixed pairs of rows once the form is first
''' displayed, each pair holding a numbered prompt row and its reply row. Each pair's row indices
''' are computed from its running number, so the grid must start empty and the blocks must run in
''' numeric order. Pairs alternate between two background colours so neighbouring pairs stand apart.
''' All text is hard-coded Italian, and nothing is read from outside the form.
''' </summary>
Public Class FAQ

    ''' <summary>
    ''' Left empty, so nothing touches the grid before the form appears; all filling happens in the
    ''' Shown handler below.
    ''' </summary>
    Private Sub FAQ_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Shown is raised once per form instance, after the first display, so the fourteen pairs are
    ''' added once and not again when the form is hidden and reshown.
    ''' </summary>
    Private Sub FAQ_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' The initial 0 is overwritten at once; the value set on the next line is what the first
        ' block's index arithmetic uses.
        Dim Domanda As Integer = 0
        Domanda = 1
        ' Appends two blank rows for the current pair; every later index in this block assumes
        ' those two rows landed at positions (Domanda - 1) * 2 and the one after, which holds only
        ' if the grid had no data rows before the first block.
        DataGridView1.Rows.Add(2)
        ' For Domanda = 1 this is row 0 and the next line row 1; odd numbers use Aquamarine and
        ' even numbers GreenYellow, so both rows of a pair share one colour and the colour
        ' alternates from pair to pair.
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        ' Column 0 gets the number on the first row of the pair only; the second row's column 0 is
        ' left unset, so the number appears once per pair.
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        ' Column 1 holds a fixed label marking the first row of the pair, and column 2 on the next
        ' line holds the matching text, so the grid needs at least three columns or these index
        ' calls throw.
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Quanto Costa il Rinnovo della licenza del software?"
        ' Domanda + (Domanda - 1) equals 2 * Domanda - 1, the same row as ((Domanda - 1) * 2) + 1;
        ' for Domanda = 1 both give row 1, so this spelling and the one in later blocks address
        ' the same second row.
        DataGridView1.Item(1, Domanda + (Domanda - 1)).Value = "Risposta"
        DataGridView1.Item(2, Domanda + (Domanda - 1)).Value = "NON CI SONO COSTI DI RINNOVO LICENZA!"
        Domanda = 2
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Quanto costa acquistare una postazione?"
        ' For Domanda = 2 the pair occupies rows 2 and 3, since the two rows added just above
        ' follow rows 0 and 1 from the first block.
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Il software ha una struttura modulare. Il costo varia in base ai moduli che si desidera acquistare."
        ' Each block must raise Domanda by exactly one; a repeated value would overwrite an
        ' earlier pair's cells, and a skipped value would index past the rows added so far and
        ' throw an ArgumentOutOfRangeException.
        Domanda = 3
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Quanto Costano gli Aggiornamenti del software?"
        ' For Domanda = 3 this gives 3 + 2 = 5, matching ((3 - 1) * 2) + 1 = 5, the second row
        ' appended by the Rows.Add call in this block.
        DataGridView1.Item(1, Domanda + (Domanda - 1)).Value = "Risposta"
        DataGridView1.Item(2, Domanda + (Domanda - 1)).Value = "Gli Aggiornamenti proposti da TORVALIO sono Gratuiti!"
        Domanda = 4
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso collegare più postazioni nella mia rete LAN?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si! E' possibile impostare una postazione di CyraTro come Client o Server con un semplice click."
        ' Odd number, so Aquamarine follows the GreenYellow of pair four, keeping the alternation.
        Domanda = 5
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso richiedere una funzione personalizzata?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si. E' possibile richiedere delle personalizzazioni. Le personalizzazioni non rientrano nell'assistenza."
        Domanda = 6
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso aggiungere dei Moduli alla mia Versione del Software successivamente all'acquisto?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Certamente si. E' possibile aggiungere Moduli, alla Versione di cui si dispone, in qualsiasi momento."
        ' Pair seven fills rows 12 and 13; any new block inserted between existing ones would need
        ' every later Domanda value shifted up by one to keep the row arithmetic aligned.
        Domanda = 7
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso Importare i dati del mio vecchio programma?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "In molti casi è possibile. Si potrà cmq richiedere un intervento gratuito per verificare la fattibilità dell'importazione."
        Domanda = 8
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso gestire più di un magazzino?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Con CyraTro è possibile gestire infiniti magazzini."
        Domanda = 9
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso gestire la merce che non ha un codice a barre?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si! E' possibile generare ed assegnare dei codici a barre ai prodotti che ne sono sprovvisti."
        ' Pair ten fills rows 18 and 19 and is even, so it takes GreenYellow.
        Domanda = 10
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "E' possibile personalizzare l'aspetto di CyraTro?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si. E' possibile sia inserire il proprio logo per la stampa di documenti e buste di lavorazione sia caricare uno sfondo personalizzato."
        Domanda = 11
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Si può verificare la disponibilità di un prodotto in un altro punto vendita non collegato?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        ' The doubled quotation marks are the Visual Basic escape for a literal quote inside a
        ' string, so the cell shows the module name wrapped in single quote characters.
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si! E' possibile, con il Modulo ""Ricerca Merce OnLine"", ricercare le disponibilità di prodotti nei punti vendita del proprio circuito."
        Domanda = 12
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Si Possono collegare punti vendita distanti tra loro?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        ' Uses the same doubled-quote escape as pair eleven to show a quoted name inside the reply
        ' text.
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si! E' possibile, con il sistema ""iNet System"", collegare una o più funzioni di puntivendita distanti tra loro."
        Domanda = 13
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.Aquamarine
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Posso fare una copia dei dati del software?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si! E' possibile e consigliato fare copie dei dati su un supporto USB utilizzando la semplice funzione d'esportazione presente nel menu Opzioni."
        ' Last block, pair fourteen, fills rows 26 and 27, so the grid ends with twenty-eight data
        ' rows.
        Domanda = 14
        DataGridView1.Rows.Add(2)
        DataGridView1.Rows((Domanda - 1) * 2).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Rows(((Domanda - 1) * 2) + 1).DefaultCellStyle.BackColor = Color.GreenYellow
        DataGridView1.Item(0, ((Domanda - 1) * 2)).Value = Domanda
        DataGridView1.Item(1, (Domanda - 1) * 2).Value = "Domanda"
        DataGridView1.Item(2, ((Domanda - 1) * 2)).Value = "Il mio computer si è rotto. Come devo fare per utilizzare il software sul mio nuovo PC? Posso recuperare i miei dati?"
        DataGridView1.Item(1, ((Domanda - 1) * 2) + 1).Value = "Risposta"
        ' After this assignment the handler ends; a fifteenth pair would follow the same pattern
        ' with Domanda = 15, rows 28 and 29, and Aquamarine because fifteen is odd.
        DataGridView1.Item(2, ((Domanda - 1) * 2) + 1).Value = "Si! Il servizio di assistenza tecnica include questo tipo di servizio."
    End Sub
End Class
