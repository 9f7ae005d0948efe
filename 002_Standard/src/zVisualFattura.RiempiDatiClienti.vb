' Loads customer records from the MySQL Anagrafica table into the invoice form and prepares its
' print preview. riempicomboclienti fills ComboBox8 and the CLIENTE array in step, so
' riempicomboclienti has to run before riempidaticlienti, which turns the selected index back into
' a customer ID. riempidaticlienti then copies that customer's fields into the text boxes and sets
' the header radio button from the invoice's ClienteFattura row. Both routines share
' objConnection: each opens it if it is closed and closes it on the way out. Button7_Click
' computes a page count and shows one of two print documents.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

#Region "Dichiarazioni"
    ''' <summary>
    ''' The initializer runs when the form object is constructed, so it reads Principale's address,
    ''' database, user and password boxes only once; later edits to those boxes do not reach this
    ''' connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")


    ''' <summary>
    ''' Maps each ComboBox8 index to its Anagrafica ID, because the combo holds display text only.
    ''' </summary>
    Dim CLIENTE() As Integer
    'dichiarazione variabili relative gestione paginazione

    'Numero righe da stampare
    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    ''' <summary>
    ''' Set by Button7_Click before each preview; it is never less than 1, even for an empty grid.
    ''' </summary>
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    ''' <summary>
    ''' Set to 20 when every description fits on one line, otherwise 14.
    ''' </summary>
    Dim RigheAssegnatePerPagina As Integer
#End Region
#Region "Rierca dati"
    Private Sub riempicomboclienti()

        ' The handler label is also reached on success; there Err.Number is 0, so nothing is
        ' reported.
        On Error GoTo gestisci_errore

        'azzera la combobox clienti
        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim TotRighe As Integer
        Dim i As Integer


        ' The count sizes CLIENTE and fixes how many rows the loop below reads. If a read fails,
        ' the error handler takes over.
        sSQL = "SELECT count(*) FROM Anagrafica"
        cmd = New MySqlCommand(sSQL, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()
        TotRighe = dr.Item(0)
        dr.Close()

        If TotRighe > 0 Then

            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            cmd = New MySqlCommand(sSQL, objConnection)
            dr = cmd.ExecuteReader
            ' ReDim gives indices 0..TotRighe, one more slot than the loop fills.
            ReDim CLIENTE(TotRighe)
            For i = 0 To TotRighe - 1
                dr.Read()
                ' Company A with surname B and name C shows as "A (B C)". With no company it shows
                ' as "B C". Any other case, including a company with no surname, shows the company
                ' text alone, which may be empty.
                If dr.Item(1).ToString <> "" And dr.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(dr.Item(1).ToString + " (" + dr.Item(2).ToString + " " + dr.Item(3).ToString + ")")
                ElseIf dr.Item(1).ToString = "" And dr.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(dr.Item(2).ToString + " " + dr.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(dr.Item(1).ToString)
                End If
                ' Stored at the same index as the item just added, so CLIENTE(SelectedIndex) is
                ' that entry's ID.
                CLIENTE(i) = dr.Item(0)
            Next
            dr.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

gestisci_errore:
        ' The log line records day/month/year, hour:minute, error number, Err.Erl and description,
        ' and is appended to Error.log in the startup folder. Open readers and the connection are
        ' closed so later calls find the connection closed.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Needs a selected ComboBox8 item. A SelectedIndex of -1 indexes outside CLIENTE, and that
    ''' error goes to the handler.
    ''' </summary>
    Private Sub riempidaticlienti()

        On Error GoTo gestisci_errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String
        Dim sSQLC As String
        Dim sSQLCF As String
        Dim cmd As MySqlCommand
        Dim cmdC As MySqlCommand
        Dim cmdCF As MySqlCommand
        Dim dr As MySqlDataReader
        Dim drC As MySqlDataReader
        Dim drCF As MySqlDataReader
        Dim IDFat As Integer


        sSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        cmd = New MySqlCommand(sSQL, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()

        ' Columns are read by position, so these assignments depend on the column order of
        ' Anagrafica.
        TextBox20.Text = dr.Item(1).ToString
        TextBox19.Text = dr.Item(2).ToString
        TextBox21.Text = dr.Item(3).ToString
        TextBox5.Text = dr.Item(7).ToString
        TextBox4.Text = dr.Item(8).ToString
        TextBox3.Text = dr.Item(9).ToString
        TextBox7.Text = dr.Item(10).ToString
        TextBox18.Text = dr.Item(11).ToString
        TextBox8.Text = dr.Item(17).ToString
        TextBox9.Text = dr.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = dr.Item(31).ToString
        dr.Close()

        ' The invoice is identified by number, year and numbering series taken from ComboBox7,
        ' ComboBox1 and ComboBox11. If no row matches, reading Item(0) raises an error and the
        ' handler reports it.
        sSQLC = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione)"
        cmdC = New MySqlCommand(sSQLC, objConnection)
        cmdC.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdC.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmdC.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        drC = cmdC.ExecuteReader
        drC.Read()
        IDFat = drC.Item(0)
        drC.Close()
        'passo l'ID della fattura


        sSQLCF = "SELECT Intestazione FROM ClienteFattura WHERE Fattura=" & IDFat & ""
        cmdCF = New MySqlCommand(sSQLCF, objConnection)
        drCF = cmdCF.ExecuteReader
        drCF.Read()
        ' Only the exact value "R" selects RadioButton1. Any other value, including an empty one,
        ' selects RadioButton2.
        If drCF.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        drCF.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

gestisci_errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If drC IsNot Nothing AndAlso Not drC.IsClosed Then drC.Close()
            If drCF IsNot Nothing AndAlso Not drCF.IsClosed Then drCF.Close()
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
        End If
    End Sub
#End Region

#Region "Stampa"
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'paginazione
        If ComboBox1.Text = "Selezionare" Then Exit Sub
        ' When TextBox11.MaxLength is 36, pages are counted at 20 grid rows each and
        ' PrintDocument2 is used. Otherwise description lines are counted and PrintDocument1 is
        ' used.
        If TextBox11.MaxLength = 36 Then
            'Calcolo numero pagine
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before truncating gives a ceiling. 20 rows give Int(1.99) = 1
                ' page, 21 give Int(2.04) = 2, and 40 give Int(2.99) = 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                ' A non-empty printer name in Principale overrides the default printer for this
                ' preview.
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        Else
            'Inizializzo i contatori per la stampa 
            STARTC = 0
            ' These counters are zeroed only on this branch; the other branch leaves them
            ' unchanged.
            ENDC = 0
            RIGHEfatte = 0

            RigaI = 0
            'Calcolo numero pagine
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                ' An empty description counts as one line, since (-1) \ 35 is 0. A cell whose
                ' value is Nothing raises an error here, and this routine has no handler for it.
                For f = 0 To DataGridView1.Rows.Count - 1
                    ' Each description takes (length - 1) \ 35 + 1 lines: 34 characters give 1
                    ' line, 35 give 1 and 70 give 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(f).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                Next
                'se il numero */* e' uguale al numero effettivo di righe da stampare
                'non c'e' paginazione e quindi posso inserire 20 prodotti 
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    RigheAssegnatePerPagina = 14
                End If
                ' For example, descriptions of 10, 70 and 20 characters give 1 + 2 + 1 = 4 lines.
                ' That differs from the 3 rows, so 14 lines per page apply, and Int(1 + 4/14 -
                ' 0.01) = 1 page.
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub
#End Region
End Class
