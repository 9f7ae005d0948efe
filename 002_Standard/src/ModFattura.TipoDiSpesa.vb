' Handles the Sistema TS expense-type code on the invoice form. When the form is shown, ComboBox11
' is filled from the highest-ID row of SistemaTSOpzioni with only the codes whose flag column
' equals 1. Button14 writes the chosen code into TextBox11 as a " (XX) " suffix, replacing any
' earlier one. Button15 shows what each code means. RiempiTipoDiSpesa leaves the shared
' objConnection closed when it returns normally.
Imports System
Imports System.Windows
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient


Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form



#Region "TS"

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        Dim strSQL As String = ""

        ' Despite its name, strSQL only builds the message text here; no query is run.
        strSQL = "Il Campo può assumere i seguenti valori:" & vbCrLf & vbCrLf
        strSQL = strSQL & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf
        strSQL = strSQL & "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf
        strSQL = strSQL & "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf
        strSQL = strSQL & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf
        strSQL = strSQL & "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf
        strSQL = strSQL & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf
        strSQL = strSQL & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf
        strSQL = strSQL & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf
        strSQL = strSQL & "CT = Cure Termali" & vbCrLf & vbCrLf
        strSQL = strSQL & "PI = Protesica e integrativa" & vbCrLf & vbCrLf
        strSQL = strSQL & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf
        strSQL = strSQL & "AA = Altre spese" & vbCrLf & vbCrLf

        MsgBox(strSQL, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub


    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        ' Empty combo text leaves TextBox11 untouched.
        If ComboBox11.Text <> "" Then
            ' Stripping every known marker together with its spaces makes repeated clicks swap the
            ' code rather than stack it: "Visita (TK) " with SR selected becomes "Visita", then
            ' "Visita (SR) ".
            TextBox11.Text = TextBox11.Text.Replace(" (AA) ", "").Replace(" (SV) ", "").Replace(" (SR) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (TK) ", "").Replace(" (SP) ", "").Replace(" (CT) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FC) ", "").Replace(" (AD) ", "").Replace(" (PI) ", "")
            TextBox11.Text = TextBox11.Text.Replace(" (FV) ", "").Replace(" (AS) ", "").Replace(" (IC) ", "")
            ' The two-space entry means "no code", so the click only removes existing markers.
            If ComboBox11.Text <> "  " Then
                TextBox11.Text = TextBox11.Text & " (" & ComboBox11.Text & ") "
            End If
        End If
    End Sub


    Private Sub ModFattura_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The list is rebuilt from the database each time this event fires.
        Call RiempiTipoDiSpesa()
    End Sub


    Private Sub RiempiTipoDiSpesa()
        ComboBox11.Items.Clear()

        ' An already open connection is reused here, but it is still closed before the method
        ' ends.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Righe As Integer
        Dim strSQL As String = "SELECT count(*) FROM SistemaTSOpzioni"
        Dim objcommand1 = New OleDb.OleDbCommand(strSQL, objConnection)
        Dim objReader1 As OleDbDataReader = objcommand1.ExecuteReader
        objReader1.Read()
        ' The row is counted first so an empty table leaves the combo empty and the connection
        ' closed, instead of reading a row that does not exist.
        Righe = objReader1(0)
        objReader1.Close()

        If Righe = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        ' With descending ID order, the single Read below takes the row with the highest ID; any
        ' other rows are ignored.
        strSQL = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"

        Dim objcommand = New OleDb.OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader = Nothing
        Try
        objReader = objcommand.ExecuteReader
        objReader.Read()

        ' The blank entry comes first and AA (column 12) is listed ahead of columns 1 to 11.
        ' Column 0 is not read as a flag.
        ComboBox11.Items.Add("  ")
        If objReader(12) = 1 Then ComboBox11.Items.Add("AA")
        If objReader(1) = 1 Then ComboBox11.Items.Add("TK")
        If objReader(2) = 1 Then ComboBox11.Items.Add("FC")
        If objReader(3) = 1 Then ComboBox11.Items.Add("FV")
        If objReader(4) = 1 Then ComboBox11.Items.Add("SV")
        If objReader(5) = 1 Then ComboBox11.Items.Add("SP")
        If objReader(6) = 1 Then ComboBox11.Items.Add("AD")
        If objReader(7) = 1 Then ComboBox11.Items.Add("AS")
        If objReader(8) = 1 Then ComboBox11.Items.Add("SR")
        If objReader(9) = 1 Then ComboBox11.Items.Add("CT")
        If objReader(10) = 1 Then ComboBox11.Items.Add("PI")
        If objReader(11) = 1 Then ComboBox11.Items.Add("IC")

        Finally
        ' Finally closes the reader and the connection even if reading a flag throws.
        If objReader IsNot Nothing Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try

        ' Preselecting the blank entry means no code is chosen until the user picks one.
        ComboBox11.SelectedItem = "  "
    End Sub

#End Region

End Class
