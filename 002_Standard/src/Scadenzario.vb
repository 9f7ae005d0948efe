Imports System.Data.Common

''' <summary>
''' Scadenzario > Settimanale (and Anagrafiche > Scadenzario): the appointments and deadlines of the
''' week of the chosen day, Monday to Sunday, as ScadenzarioG lists one day, and the card of the
''' chosen one's client (SchedaCliente reads it from TextBox10 by the code "2"; closing the card
''' toggles CheckBox3, which reads the list again). ScadenzarioM and ScadenzarioA list a month and a
''' year; zScadenzario the week on the MySQL server.
''' </summary>
Public Class Scadenzario

    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    ''' <summary>
    ''' The first day of the period that holds the day.
    ''' </summary>
    Protected Overridable Function Inizio(ByVal giorno As Date) As Date
        Return giorno.AddDays(-((giorno.DayOfWeek + 6) Mod 7))
    End Function

    ''' <summary>
    ''' The first day after the period that begins on inizio.
    ''' </summary>
    Protected Overridable Function Fine(ByVal inizio As Date) As Date
        Return inizio.AddDays(7)
    End Function

    ''' <summary>
    ''' Where SchedaCliente and SchedaPaziente take the client from (Principale.TextSchedaCli).
    ''' </summary>
    Protected Overridable ReadOnly Property CodiceScheda() As String
        Get
            Return "2"
        End Get
    End Property

    Private Sub Scadenzario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Carica()
    End Sub

    Private Sub Carica()
        Try
            Dim dal As Date = Inizio(DateTimePicker1.Value.Date)
            Dim al As Date = Fine(dal)
            Label1.Text = "Dal " & dal.ToShortDateString & " al " & al.AddDays(-1).ToShortDateString
            DataGridView1.Rows.Clear()
            For Each r As DataRow In LeggiRighe(Connessione(), "SELECT ID,Data,Orario,Campo2,Campo1,Campo4,Campo3,Campo6,Campo5,Nota1,Nota2,Nota3,Nota4,Fatto,Cliente FROM Scadenzario WHERE Data>=@p0 AND Data<@p1 ORDER BY Data,Orario", dal, al).Rows
                DataGridView1.Rows.Add(r(0), CDate(r(1)).ToShortDateString, r(2).ToString & ":00", r(3), r(4), r(5), r(6), r(7), r(8), r(9).ToString & r(10).ToString & r(11).ToString & r(12).ToString, r(13), r(14))
            Next
            Label2.Text = DataGridView1.RowCount & " scadenze"
            DataGridView1_SelectionChanged(Nothing, Nothing)
        Catch ex As Exception
            SegnalaErrore(Me.Name)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click, CheckBox3.CheckedChanged
        Carica()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DateTimePicker1.Value = Inizio(DateTimePicker1.Value.Date).AddDays(-1)
        Carica()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DateTimePicker1.Value = Fine(Inizio(DateTimePicker1.Value.Date))
        Carica()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        TextBox10.Text = If(DataGridView1.CurrentRow Is Nothing, "0", Convert.ToString(DataGridView1.CurrentRow.Cells(11).Value))
        Button4.Enabled = Val(TextBox10.Text) <> 0
    End Sub

    ''' <summary>
    ''' The client's card, or the patient's outside the optician's menu, as ScadenzarioG opens it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Principale.TextSchedaCli.Text = CodiceScheda
        If Principale.TextBoxMenuOculista.Text = "Ottica" Then
            SchedaCliente.Close()
            SchedaCliente.MdiParent = Principale
            SchedaCliente.Show()
        Else
            SchedaPaziente.Close()
            SchedaPaziente.MdiParent = Principale
            SchedaPaziente.Show()
        End If
    End Sub

End Class
