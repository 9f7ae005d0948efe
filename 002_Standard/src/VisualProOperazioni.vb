''' <summary>
''' Visual Pro Operazioni: the Operazioni log searched by user, by period and by the words of the
''' operation (Access file only, as its menu item opens it).
''' </summary>
Public Class VisualProOperazioni

    Private Sub VisualProOperazioni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        ComboBox1.Items.Add("Tutti")
        For Each riga As DataRow In LeggiRighe(ConnessioneAccess(), "SELECT DISTINCT Utente FROM Operazioni ORDER BY Utente").Rows
            ComboBox1.Items.Add(riga(0).ToString)
        Next
        ComboBox1.SelectedIndex = 0
        DateTimePicker1.Value = Date.Today.AddMonths(-1)
        DateTimePicker2.Value = Date.Today
        Button1.PerformClick()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        Dim sql As String = "SELECT Data,Ora,Testo,Utente FROM Operazioni WHERE Data>=@p0 AND Data<=@p1 AND Testo LIKE @p2"
        Dim valori As New List(Of Object) From {DateTimePicker1.Value.Date, DateTimePicker2.Value.Date, "%" & TextBox1.Text & "%"}
        If ComboBox1.SelectedIndex > 0 Then
            sql = sql & " AND Utente=@p3"
            valori.Add(ComboBox1.Text)
        End If
        ArchivioOperazioni.MostraOperazioni(DataGridView1, LeggiRighe(ConnessioneAccess(), sql & " ORDER BY ID DESC", valori.ToArray()))
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
