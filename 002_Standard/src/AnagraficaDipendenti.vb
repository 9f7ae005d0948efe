' A register form lists the rows of one table, searched by a chosen column, and from it the user
' adds, modifies, deletes or views the selected row. Overridable members supply the connection,
' the table name, the word used in the log and the three forms to open, so a subclass reuses the
' whole form by overriding only those. Load and the search button both go through riempilista,
' which refills the grid and then refreshes the row buttons. Delete removes the row by its hidden
' ID, logs the removal and refills the grid.
Imports System.Data.Common

''' <summary>
''' Anagrafiche > Anagrafica Dipendenti: the employees, searched by a column, with new (InsDipendente),
''' modify (ModDipendente), delete and the employee's card (SchedaDipendente), as the supplier
''' register works. AnagraficaRappresentanti and the z twins are the same form on their table and
''' storage.
''' </summary>
Public Class AnagraficaDipendenti

    ''' <summary>
    ''' Each call supplies the connection that LeggiRighe and EseguiComando use. An override
    ''' switches every query of the form to another storage.
    ''' </summary>
    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    ''' <summary>
    ''' The name is concatenated into the SELECT and DELETE text, so an override must name a table
    ''' that has every column listed in riempilista.
    ''' </summary>
    Protected Overridable ReadOnly Property Tabella() As String
        Get
            Return "Dipendenti"
        End Get
    End Property

    ''' <summary>
    ''' Goes into the log text, for example "Eliminato il dipendente ACME (Rossi Mario)".
    ''' </summary>
    Protected Overridable ReadOnly Property Voce() As String
        Get
            Return "dipendente"
        End Get
    End Property

    ''' <summary>
    ''' The form returned here is shown by Apri as an MDI child. Modifica and Scheda work the same
    ''' way.
    ''' </summary>
    Protected Overridable Function Inserimento() As Form
        Return InsDipendente
    End Function

    Protected Overridable Function Modifica() As Form
        Return ModDipendente
    End Function

    Protected Overridable Function Scheda() As Form
        Return SchedaDipendente
    End Function

    Private Sub AnagraficaDipendenti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 receives the ID from the SELECT. It is hidden but still read by the delete.
        DataGridView1.Columns(0).Visible = False
        riempilista()
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' "*Mostra Tutti*" is a placeholder. It is cleared on focus so the user can type, and it
        ' is restored on leaving an empty box.
        If TextBox1.Text = "*Mostra Tutti*" Then TextBox1.Text = ""
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then TextBox1.Text = "*Mostra Tutti*"
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        riempilista()
    End Sub

    ''' <summary>
    ''' The rows whose chosen column holds the text searched ("*Mostra Tutti*": all of them).
    ''' </summary>
    Private Sub riempilista()
        Try
            ' Cognome is the default. When several radio tests pass, the last one assigned wins,
            ' and RadioButton4 selects CodiceFiscale.
            Dim selezione As String = "Cognome"
            If RadioButton1.Checked Then selezione = "RagioneSociale"
            If RadioButton3.Checked Then selezione = "Nome"
            If RadioButton4.Checked Then selezione = "CodiceFiscale"
            ' The placeholder searches with "%%", which matches every non-null value of the
            ' column. A typed "Ros" becomes "%Ros%".
            Dim testo As String = If(TextBox1.Text = "*Mostra Tutti*", "", TextBox1.Text)
            ' The column comes only from the fixed names above, and the text travels as parameter
            ' @p0. ItemArray fills cells by position, so the grid columns must follow this SELECT
            ' order.
            Dim righe As DataTable = LeggiRighe(Connessione(), "SELECT ID,RagioneSociale,Cognome,Nome,CodiceFiscale,Tel1,Cell1,Piva,ResCitta,ResVia,Mail1 FROM " & Tabella & " WHERE " & selezione & " LIKE @p0 ORDER BY " & selezione, "%" & testo & "%")
            DataGridView1.Rows.Clear()
            For Each riga As DataRow In righe.Rows
                DataGridView1.Rows.Add(riga.ItemArray)
            Next
            If righe.Rows.Count > 1 Then
                Label3.Text = righe.Rows.Count & " elementi trovati"
            ElseIf righe.Rows.Count = 1 Then
                Label3.Text = "1 elemento trovato"
            Else
                Label3.Text = "Nessun elemento trovato"
            End If
            ' Calling the handler directly brings the row buttons up to date after the grid is
            ' rebuilt.
            DataGridView1_SelectionChanged(Nothing, Nothing)
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Modify, delete and card are enabled only while a current row exists.
        Button2.Enabled = DataGridView1.CurrentRow IsNot Nothing
        Button3.Enabled = Button2.Enabled
        Button5.Enabled = Button2.Enabled
    End Sub

    Private Sub Apri(ByVal form As Form)
        form.MdiParent = Principale
        form.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Apri(Inserimento())
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click, DataGridView1.CellDoubleClick
        If DataGridView1.CurrentRow IsNot Nothing Then Apri(Modifica())
    End Sub

    ''' <summary>
    ''' The card reads the chosen row as it opens; the register then closes, as the supplier's does.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Apri(Scheda())
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim riga As DataGridViewRow = DataGridView1.CurrentRow
        ' Cells 1, 2 and 3 are RagioneSociale, Cognome and Nome, giving a name such as "ACME
        ' (Rossi Mario)".
        Dim nome As String = riga.Cells(1).Value.ToString & " (" & riga.Cells(2).Value.ToString & " " & riga.Cells(3).Value.ToString & ")"
        If MsgBox("Eliminare " & nome & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                Dim cn As DbConnection = Connessione()
                ' If the DELETE throws, the log call is skipped. The grid is still refilled
                ' afterwards.
                EseguiComando(cn, "DELETE FROM " & Tabella & " WHERE ID=@p0", riga.Cells(0).Value)
                RegistraOperazione(cn, "Eliminato il " & Voce & " " & nome)
            Catch ex As Exception
                SegnalaErrore(Me.Name)
            End Try
            riempilista()
        End If
    End Sub

End Class
