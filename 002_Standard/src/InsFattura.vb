' Drives the invoice-entry form, which fills its grids, combos and defaults from the main form's
' fields and the OleDb database. Load runs a fixed chain of fill routines under one error handler.
' Every database routine shares objConnection and opens it first if it is closed. Only
' riempiartiva closes it again, so each routine checks its state rather than assuming it. Closing
' the form may call SbloccaFattureOnline, depending on the main form and two sibling invoice
' forms.
Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Imports Microsoft.Office.Interop



Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared with WithEvents so that Handles clauses elsewhere in the class can bind
    ''' their events; Column1 to Column16 are grid columns.
    ''' </summary>
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

    Private Sub InsFattura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' TextBoxFOL holds text compared with the number 0, so any non-numeric value there makes
        ' the comparison throw.
        If Principale.TextBoxFOL.Text <> 0 Then
            ' SbloccaFattureOnline is skipped while ModFattura or DelFattura is still visible.
            If ModFattura.Visible = False And DelFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
        End If

    End Sub
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any error jumps to L0 and skips every remaining step, so a failing fill routine leaves
        ' later combos and defaults unset.
        On Error GoTo L0

        ' Four rows, one per VAT rate; index 0 to 3 maps to IVA1 to IVA4 from the main form.
        DataGridView2.Rows.Add(4)

        For indice As Integer = 0 To 3
            ' Amounts use a comma decimal separator, matching the "0,00" defaults used throughout
            ' the form.
            DataGridView2.Rows(indice).Cells(0).Value = "0,00"
            Select Case indice
                Case 0

                    ' Only the first rate is shown as "Esente" when it is "0"; the other three
                    ' always get a "%" suffix, even at zero.
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(indice).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If

                Case 1

                    DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA2.Text & "%"

                Case 2

                    DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA3.Text & "%"

                Case 3

                    DataGridView2.Rows(indice).Cells(1).Value = Principale.IVA4.Text & "%"

            End Select

            DataGridView2.Rows(indice).Cells(2).Value = "0,00"
            DataGridView2.Rows(indice).Cells(3).Value = "0,00"
        Next

        ' Single totals row with two zeroed amount cells.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Customers, codes, units, payments and VAT lists are filled before numerofattura runs.
        riempicomboclienti()

        riempicodici()

        riempiMisura()

        riempiPagamento()
        riempiiva()
        riempiartiva()
        riempicombonumerazione()
        numerofattura()
        TextBox12.Text = "0,00"

        TextBox14.Text = "0,00"

        TextBox10.Text = "1"

        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"


        ' Builds the date as day/month/year with two-digit padding; day 5 gives "05/", then month
        ' 3 appends "03/" followed by the four-digit year.
        If Date.Today.Day < 10 Then

            TextBox2.Text = "0" & Date.Today.Day & "/"

        Else

            TextBox2.Text = Date.Today.Day & "/"

        End If


        If Date.Today.Month < 10 Then


            Dim inscrivi As TextBox

            inscrivi = TextBox2

            inscrivi.Text = Join(New String() {inscrivi.Text, "0", Date.Today.Month, "/", Date.Today.Year}, "")




        Else

            TextBox2.Text = TextBox2.Text & Date.Today.Month & "/" & Date.Today.Year


        End If

        ' Runs after the fills, so its MaxLength and enable settings override anything set
        ' earlier.
        controllomoduloPLUS()

        ' With "Menu" nothing extra loads; any other value triggers CaricaDaSchedaCliente.
        If Principale.FattureINS.Text = "Menu" Then

        Else
            CaricaDaSchedaCliente()
        End If

        MenuRapidoDescrizione()

' Reached both after an error and after normal completion; in the normal case Err.Number is 0 and
' nothing is reported.
L0:

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' errore non gestito dal programma
            ' lo memorizzo in un file LOG
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Items are appended, not replaced, so a second call would duplicate the four preset
    ''' descriptions.
    ''' </summary>
    Private Sub MenuRapidoDescrizione()

        TextBox11.ContextMenuStrip = ContextMenuStrip1

        ContextMenuStrip1.Items.Add("Occhiale completo ")
        ContextMenuStrip1.Items.Add("Lente ")
        ContextMenuStrip1.Items.Add("OD: Cilindro: Asse: Sferaa: ")
        ContextMenuStrip1.Items.Add("OS: Cilindro: Asse: Sferaa:  ")

    End Sub
    ''' <summary>
    ''' Clears first, so repeated calls leave exactly six entries: a blank and the letters A to E.
    ''' </summary>
    Private Sub riempicombonumerazione()

        ComboBox7.Items.Clear()
        ComboBox7.Items.Add(" ")
        ComboBox7.Items.Add("A")
        ComboBox7.Items.Add("B")
        ComboBox7.Items.Add("C")
        ComboBox7.Items.Add("D")
        ComboBox7.Items.Add("E")
        ' Selects the index given by the combo's caret position in its edit text rather than a
        ' fixed index.
        ComboBox7.SelectedIndex = ComboBox7.SelectionStart


    End Sub


    ' FUNZIONE PER SAPERE SE CI SONO CLIENTI IN ANAGRAFICA
    Public Function NumeroClienti()

        ' Counts rows in Anagrafica and returns the count; the function has no declared return
        ' type, so it returns an Object.
        Dim Conta As Integer = 0

        If objConnection.State = ConnectionState.Closed Then

            ' Opens the shared connection only when it is closed and leaves it open afterwards.
            objConnection.Open()
        End If
        Dim Codice = "SELECT Count(*) FROM Anagrafica"
        Dim cercaCliente As New OleDbCommand(Codice, objConnection)
        Dim Leggi As OleDbDataReader
        Leggi = cercaCliente.ExecuteReader
        Leggi.Read()
        ' The first column of the single result row is converted to Integer.
        Conta = Leggi(0)
        Leggi.Close()
        Return Conta

    End Function
    Private Sub controllomoduloPLUS()


        ' "SI" enables the extended mode with 200-character descriptions, unless DEMO is "1",
        ' which keeps the 36-character limit.
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label31.Visible = True

            ComboBox7.Enabled = True
            Me.Text = "Emissione Fattura Plus"
            Button12.Visible = True

            If Principale.TextBoxDEMO.Text = "1" Then

                TextBox11.MaxLength = 36

            End If
        End If

        ' Any value other than "SI" or "NO" leaves the controls as the designer set them.
        If Principale.TextBox7.Text = "NO" Then

            TextBox11.MaxLength = 36
            Label31.Visible = False
            ComboBox7.Enabled = False
            Me.Text = "Emissione Fattura"
            Button12.Visible = False

        End If


    End Sub
    Private Sub riempiartiva()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If


        Dim cerca As OleDbCommand
        Dim cercanumero As OleDbCommand

        Dim Leggi As OleDbDataReader
        Dim Legginumero As OleDbDataReader

        Dim Codice As String
        Dim Codicenumero As String

        Dim NumeroDB As String
        Dim Numero As Integer


        ' A count query runs first and fixes how many rows the second reader loop reads.
        Codicenumero = "SELECT count(*) FROM ARTIVA "

        cercanumero = New OleDbCommand(Codicenumero, objConnection)
        Legginumero = cercanumero.ExecuteReader
        Legginumero.Read()
        Numero = Legginumero(0)
        Legginumero.Close()

        Codice = "SELECT ARTIVA FROM ARTIVA "

        cerca = New OleDbCommand(Codice, objConnection)
        Leggi = cerca.ExecuteReader


        ' With a count of 0 the loop and the Close inside this block are both skipped.
        If Numero > 0 Then
            For index As Integer = 0 To Numero - 1
                Leggi.Read()
                NumeroDB = Leggi(0).ToString

                ' Each VAT code is added as text, appended after any items ComboBox6 already
                ' holds.
                ComboBox6.Items.Add(NumeroDB)
            Next

            Leggi.Close()
        End If

        ' Closes the shared connection, so later routines must reopen it through their own state
        ' check.
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

    End Sub


End Class
