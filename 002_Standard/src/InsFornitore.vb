Imports System.Data.Common

''' <summary>
''' Anagrafica Fornitori > INSERISCI: the supplier's data, as the supplier card shows them, written
''' into Fornitori. The same screen serves the other registers and storages by inheritance:
''' ModFornitore shows and saves the row chosen in the register, InsDipendente/InsRappresentante
''' work on their tables, and each z twin on the MySQL server.
''' </summary>
Public Class InsFornitore

    ''' <summary>
    ''' The row on screen; 0 while it is a new one.
    ''' </summary>
    Protected ID As Integer = 0

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    ''' <summary>
    ''' The register the form is opened from, shown again when it closes.
    ''' </summary>
    Protected Overridable Function Elenco() As Form
        Return AnagraficaFornitori
    End Function

    ''' <summary>
    ''' The row a modify form opens on: the one chosen in the register.
    ''' </summary>
    Protected Overridable Function Scelto() As Integer
        Return IDScelto(Elenco())
    End Function

    Protected Overridable ReadOnly Property Tabella() As String
        Get
            Return "Fornitori"
        End Get
    End Property

    ''' <summary>
    ''' What the Operazioni log calls a row of the table.
    ''' </summary>
    Protected Overridable ReadOnly Property Voce() As String
        Get
            Return "fornitore"
        End Get
    End Property

    ''' <summary>
    ''' Each column with the control that holds it; the note (Nota1-4) and the date of entry (Data)
    ''' are added by Salva.
    ''' </summary>
    Protected Overridable Function Campi() As Dictionary(Of String, Control)
        Campi = CampiAnagrafica()
        ' A new supplier is known in the price lists by its name, as AggiornaFornitori writes it.
        If ID = 0 Then Campi.Add("NomeMerce", TextBox1)
    End Function

    ''' <summary>
    ''' The columns of the Anagrafica layout, which Fornitori and Dipendenti share.
    ''' </summary>
    Protected Function CampiAnagrafica() As Dictionary(Of String, Control)
        Return New Dictionary(Of String, Control) From {
            {"RagioneSociale", TextBox1}, {"Cognome", TextBox2}, {"Nome", TextBox3}, {"CodiceFiscale", TextBox4},
            {"DataNascita", DateTimePicker1}, {"Sesso", TextBox6}, {"Piva", TextBox7},
            {"ResCitta", TextBox8}, {"ResVia", TextBox9}, {"ResN", TextBox10}, {"ResCap", TextBox11}, {"ResProvincia", TextBox5}, {"ResStato", TextBox12},
            {"DomCitta", TextBox19}, {"DomVia", TextBox20}, {"DomN", TextBox21}, {"DomCap", TextBox22}, {"DomProvincia", TextBox23}, {"DomStato", TextBox24},
            {"Tel1", TextBox13}, {"Tel2", TextBox27}, {"Fax1", TextBox14}, {"Fax2", TextBox28}, {"Cell1", TextBox15}, {"Cell2", TextBox29},
            {"Mail1", TextBox16}, {"Mail2", TextBox17}}
    End Function

    ''' <summary>
    ''' The value a control gives its column.
    ''' </summary>
    Protected Overridable Function ValoreDi(ByVal controllo As Control) As Object
        If TypeOf controllo Is DateTimePicker Then Return CType(controllo, DateTimePicker).Value.Date
        Return controllo.Text
    End Function

    Protected Overridable Sub Mostra(ByVal controllo As Control, ByVal valore As Object)
        If TypeOf controllo Is DateTimePicker Then
            If Not IsDBNull(valore) Then CType(controllo, DateTimePicker).Value = valore
        Else
            controllo.Text = valore.ToString
        End If
    End Sub

    ''' <summary>
    ''' The row ID read into the controls.
    ''' </summary>
    Protected Sub Carica(ByVal idRiga As Integer)
        ID = idRiga
        Dim campi As Dictionary(Of String, Control) = Me.Campi()
        Dim riga As DataRow = LeggiRighe(Connessione(), "SELECT " & String.Join(",", campi.Keys) & ",Nota1,Nota2,Nota3,Nota4 FROM " & Tabella & " WHERE ID=@p0", ID).Rows(0)
        For Each campo As KeyValuePair(Of String, Control) In campi
            Mostra(campo.Value, riga(campo.Key))
        Next
        TextBox26.Text = riga("Nota1").ToString & riga("Nota2").ToString & riga("Nota3").ToString & riga("Nota4").ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text.Trim = "" And TextBox2.Text.Trim = "" Then
            MsgBox("Inserire almeno il campo " & Label1.Text & " o " & Label2.Text & ".", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Salva()
    End Sub

    ''' <summary>
    ''' INSERT of a new row, or UPDATE of the row on screen, and its line in Operazioni.
    ''' </summary>
    Private Sub Salva()
        Try
            Dim campi As Dictionary(Of String, Control) = Me.Campi()
            Dim colonne As New List(Of String)(campi.Keys)
            Dim valori As New List(Of Object)(campi.Values.Select(Function(c) ValoreDi(c)))
            colonne.AddRange({"Nota1", "Nota2", "Nota3", "Nota4"})
            valori.AddRange(DividiNote(TextBox26.Text))
            Dim cn As DbConnection = Connessione()
            Dim nome As String = TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")"
            If ID = 0 Then
                colonne.Add("Data")
                valori.Add(Date.Today)
                EseguiComando(cn, "INSERT INTO " & Tabella & " (" & String.Join(",", colonne) & ") VALUES (" & Segnaposti(colonne.Count) & ")", valori.ToArray())
                RegistraOperazione(cn, "Inserito il " & Voce & ": " & nome)
                MsgBox("Il " & Voce & " è stato inserito.")
            Else
                valori.Add(ID)
                EseguiComando(cn, "UPDATE " & Tabella & " SET " & String.Join(",", colonne.Select(Function(c, i) c & "=@p" & i)) & " WHERE ID=@p" & colonne.Count, valori.ToArray())
                RegistraOperazione(cn, "Modificato il " & Voce & ": " & nome)
                MsgBox("I dati del " & Voce & " sono stati modificati.")
            End If
            Me.Close()
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The register comes back, with the list read again.
    ''' </summary>
    Private Sub InsFornitore_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.MdiFormClosing Or e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        Dim registro As Form = Elenco()
        registro.MdiParent = Principale
        registro.Show()
        Aggiorna(registro)
    End Sub

    ''' <summary>
    ''' The register's list read again, by its CERCA.
    ''' </summary>
    Protected Overridable Sub Aggiorna(ByVal registro As Form)
        CType(CampoDi(registro, "Button4"), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' The tax-code calculator, which writes its result into TextBox4 when it closes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CaclocaCodFisc.MdiParent = Principale
        CaclocaCodFisc.Show()
    End Sub

End Class
