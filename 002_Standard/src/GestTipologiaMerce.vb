''' <summary>
''' Opzioni Tipologie: the goods' types of TipologieMerce (VISTA, SOLE, LENTE, ...), each with the names
''' of its four data (Dato01-Dato04) that the goods' screens show as column titles: a type added,
''' changed or deleted.
''' </summary>
Public Class GestTipologiaMerce

    ''' <summary>
    ''' The ID of the type picked in the list, 0 while none is.
    ''' </summary>
    Dim Scelta As Integer

    ''' <summary>
    ''' Filling the list on load also resets the picked type and leaves all three buttons off until
    ''' a row is clicked or a name typed.
    ''' </summary>
    Private Sub GestTipologiaMerce_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempi()
    End Sub

    ''' <summary>
    ''' Reloads every type ordered by ID and returns the form to its empty state. Each save, change
    ''' and delete ends here, so the grid shows the table as just written.
    ''' </summary>
    Private Sub riempi()
        On Error GoTo Errore
        DataGridView1.DataSource = LeggiRighe(ConnessioneAccess(), "SELECT ID,Tipologia,Dato01,Dato02,Dato03,Dato04 FROM TipologieMerce ORDER BY ID")
        DataGridView1.Columns("ID").Visible = False
        ' Scelta is zeroed before the boxes are cleared: emptying TextBox1 raises TextChanged,
        ' which then leaves Modifica off.
        Scelta = 0
        For Each casella As TextBox In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5}
            casella.Text = ""
        Next
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
' Normal flow also reaches this label, so an error is reported only when Err.Number is set.
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' A click on the header row gives RowIndex -1 and changes nothing.
        If e.RowIndex < 0 Then Exit Sub
        Dim riga As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        ' Scelta is set before TextBox1, so the TextChanged it fires already sees the picked ID.
        Scelta = riga.Cells("ID").Value
        TextBox1.Text = riga.Cells("Tipologia").Value.ToString
        TextBox2.Text = riga.Cells("Dato01").Value.ToString
        TextBox3.Text = riga.Cells("Dato02").Value.ToString
        TextBox4.Text = riga.Cells("Dato03").Value.ToString
        TextBox5.Text = riga.Cells("Dato04").Value.ToString
        ' Modifica and Elimina are enabled even when the picked type's name is blank.
        Button2.Enabled = True
        Button3.Enabled = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' A type needs its name: Salva Nuova and Modifica wait for it.
        Button1.Enabled = TextBox1.Text.Trim <> ""
        Button2.Enabled = Button1.Enabled And Scelta <> 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        ' The trimmed name is counted first: adding VISTA while VISTA is listed stops with a
        ' warning and writes nothing.
        If LeggiValore(ConnessioneAccess(), "SELECT count(*) FROM TipologieMerce WHERE Tipologia=@p0", TextBox1.Text.Trim) > 0 Then
            MsgBox("La tipologia è già presente.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The ID is left to the table. Only the name is trimmed; the four titles go in as typed.
        EseguiComando(ConnessioneAccess(), "INSERT INTO TipologieMerce (Tipologia,Dato01,Dato02,Dato03,Dato04) VALUES (" & Segnaposti(5) & ")", TextBox1.Text.Trim, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
        MsgBox("Tipologia salvata.", MsgBoxStyle.Information)
        riempi()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo Errore
        ' Values bind in order to @p0 through @p5, so Scelta, the ID, must stay last.
        EseguiComando(ConnessioneAccess(), "UPDATE TipologieMerce SET Tipologia=@p0,Dato01=@p1,Dato02=@p2,Dato03=@p3,Dato04=@p4 WHERE ID=@p5", TextBox1.Text.Trim, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, Scelta)
        MsgBox("La tipologia è stata modificata.", MsgBoxStyle.Information)
        riempi()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error GoTo Errore
        ' Answering No keeps the row picked and the buttons as they were.
        If MsgBox("Eliminare la tipologia " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            EseguiComando(ConnessioneAccess(), "DELETE FROM TipologieMerce WHERE ID=@p0", Scelta)
            riempi()
        End If
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
