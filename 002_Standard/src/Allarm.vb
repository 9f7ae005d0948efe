''' <summary>
''' The five alarms of Allarme (rows 0-4, made by the start-up upgrade): for each its date, hour and
''' minute, the reminder and whether it is on. Principale's Timer2 shows an alarm that is on when
''' its time comes; the start (ControlloAllarm) opens this form for those that came while the
''' program was closed, and the alarm icon opens it.
''' </summary>
Public Class Allarm

    Private Function Righe() As Control()()
        Return {New Control() {CheckBox1, DateTimePicker1, NumericUpDown1, NumericUpDown6, TextBox1},
                New Control() {CheckBox2, DateTimePicker2, NumericUpDown2, NumericUpDown7, TextBox2},
                New Control() {CheckBox3, DateTimePicker3, NumericUpDown3, NumericUpDown8, TextBox3},
                New Control() {CheckBox4, DateTimePicker4, NumericUpDown4, NumericUpDown9, TextBox4},
                New Control() {CheckBox5, DateTimePicker5, NumericUpDown5, NumericUpDown10, TextBox5}}
    End Function

    Private Sub Allarm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        For Each allarme As DataRow In LeggiRighe(ConnessioneAccess(), "SELECT ID,Data1,Ora1,Min1,Descrizione,OK FROM Allarme WHERE ID<5").Rows
            Dim riga As Control() = Righe()(allarme("ID"))
            CType(riga(0), CheckBox).Checked = allarme("OK") = 1
            If Not IsDBNull(allarme("Data1")) Then CType(riga(1), DateTimePicker).Value = allarme("Data1")
            CType(riga(2), NumericUpDown).Value = allarme("Ora1")
            CType(riga(3), NumericUpDown).Value = allarme("Min1")
            riga(4).Text = allarme("Descrizione").ToString
        Next
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Errore
        For id As Integer = 0 To 4
            Dim riga As Control() = Righe()(id)
            EseguiComando(ConnessioneAccess(), "UPDATE Allarme SET Data1=@p0,Ora1=@p1,Min1=@p2,Descrizione=@p3,OK=@p4 WHERE ID=@p5", CType(riga(1), DateTimePicker).Value.Date, CInt(CType(riga(2), NumericUpDown).Value), CInt(CType(riga(3), NumericUpDown).Value), riga(4).Text, If(CType(riga(0), CheckBox).Checked, 1, 0), id)
        Next
        ' The alarms on are watched from now on.
        Principale.Timer2.Start()
        MsgBox("Gli allarmi sono stati salvati.", MsgBoxStyle.Information)
        Me.Close()
Errore:
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

End Class
