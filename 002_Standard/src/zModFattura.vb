' Code for the invoice-edit form: it loads the VAT and totals grids, then fills the customer,
' code, unit, payment, VAT, numbering and year combo boxes from MySQL through the shared
' objConnection, and finally switches the form between plain and Plus mode. Each filler opens
' objConnection if it is closed, and most close it again when they finish, so they can run one
' after another without holding the connection. On close it calls SbloccaFattureOnline only when
' neither zInsFattura nor zDelFattura is visible, so another invoice form that is still showing
' keeps its state.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Web.Mail
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports System.Drawing.Text

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents controls, so handlers can attach to them with Handles clauses.
    ''' </summary>
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Print dialog, preview and two print documents used for invoice output.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button12 As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs on every close of this form, whatever the reason.
    ''' </summary>
    Private Sub zModFattura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The text of TextBoxFOL on Principale is compared with the number 0, so any non-zero
        ' value enables the call below.
        If Principale.TextBoxFOL.Text <> 0 Then
            ' Uses And, so both visibility checks are always evaluated.
            If zInsFattura.Visible = False And zDelFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills grids and combo boxes in a fixed order; any error jumps to errorHandler, which shows a
    ''' message and appends a dated entry to Error.log in the startup folder.
    ''' </summary>
    Private Sub zModFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Inizializzazione della Griglia
        On Error GoTo errorHandler
        ' Adds the four rows that the loop below addresses by index 0 to 3.
        DataGridView2.Rows.Add(4)
        Dim Z As Integer = 0
        ' Each row gets "0,00" in columns 0, 2 and 3 and one of the four VAT rates plus "%" in
        ' column 1; for example, IVA1 text "22" gives "22%" in row 0.
        Do While Z <= 3
            DataGridView2.Rows(Z).Cells(0).Value = "0,00"
            If Z = 0 Then DataGridView2.Rows(Z).Cells(1).Value = Principale.IVA1.Text & "%"
            If Z = 1 Then DataGridView2.Rows(Z).Cells(1).Value = Principale.IVA2.Text & "%"
            If Z = 2 Then DataGridView2.Rows(Z).Cells(1).Value = Principale.IVA3.Text & "%"
            If Z = 3 Then DataGridView2.Rows(Z).Cells(1).Value = Principale.IVA4.Text & "%"
            DataGridView2.Rows(Z).Cells(2).Value = "0,00"
            DataGridView2.Rows(Z).Cells(3).Value = "0,00"
            Z = Z + 1
        Loop

        ' Single totals row, with both cells starting at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        'Riempimento delle combobox
        Call Me.riempicomboclienti()
        ' Fillers share objConnection, and each reopens it if an earlier one closed it.
        Call Me.riempicodici()
        Call Me.riempiMisura()
        Call Me.riempiPagamento()
        Call Me.riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        Call Me.riempiartiva()
        ' Must run before riempicombofatture, because the year query filters on ComboBox10.Text,
        ' which this call sets to the first entry, a single space.
        Call Me.riempicombonumerazione()
        Call Me.riempicombofatture()

        'Inizializzazione Testbox
        TextBox12.Text = "0,00" 'provvigione
        TextBox14.Text = "0,00" 'bolli
        TextBox10.Text = "1" ' Numero di pezzi
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' Runs last, so Plus settings override the defaults set above.
        Call controllomoduloPLUS()
        Exit Sub
' Reached only through On Error; Exit Sub above keeps the normal path out of it.
errorHandler: ' error handler 
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log",
                           Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
                           & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                           & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub
    ''' <summary>
    ''' Numbering series: a single space for the default series, then A to D; ComboBox10 is enabled
    ''' only in Plus mode.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")

        ComboBox10.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the row count of Anagrafica; with no declared return type the function returns
    ''' Object holding an Integer.
    ''' </summary>
    Public Function NumeroClienti()
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim Lettore As MySql.Data.MySqlClient.MySqlDataReader
        Dim Numero As Integer = 0
        Dim strsql As Object
        ' Opens the connection only if it is closed; this function does not close it afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strsql = "SELECT Count(*) FROM Anagrafica"
        comando = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)

        Lettore = comando.ExecuteReader
        Lettore.Read()
        ' Count(*) always yields one row, so a single Read is enough.
        Numero = Lettore.Item(0)
        Lettore.Close()
        Return Numero
    End Function

    ''' <summary>
    ''' TextBox7 on Principale holding "SI" or "NO" picks the mode; any other value leaves the
    ''' designer settings untouched.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            ' Plus mode allows 200 characters in TextBox11, shows Label33, enables the numbering
            ' combo and shows Button12.
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Enabled = True
            Me.Text = "iNet - Modifica Fattura Plus"
            Button12.Visible = True
            ' When TextBoxDEMO is "1", Plus mode keeps the 36-character limit of the plain mode.
            If Principale.TextBoxDEMO.Text = "1" Then
                TextBox11.MaxLength = 36
            End If
        End If

        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Enabled = False
            Me.Text = "iNet - Modifica Fattura"
            Button12.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Appends every ARTIVA value to ComboBox6; the box is not cleared here, so each call adds to
    ''' the items already present.
    ''' </summary>
    Private Sub riempiartiva()
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim Lettore As MySql.Data.MySqlClient.MySqlDataReader
        Dim comando1 As MySql.Data.MySqlClient.MySqlCommand
        Dim Lettore1 As MySql.Data.MySqlClient.MySqlDataReader
        Dim Riga As String, Numero As Integer
        Dim strsql As Object
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Aggiornamento della Combobox
        strsql = "SELECT count(*) FROM ARTIVA "
        comando1 = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        Lettore1 = comando1.ExecuteReader
        Lettore1.Read()
        Numero = Lettore1.Item(0)
        Lettore1.Close()

        strsql = "SELECT ARTIVA FROM ARTIVA "
        comando = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        Lettore = comando.ExecuteReader
        ' With zero rows nothing is added, and this block is skipped.
        If Numero > 0 Then
            For z = 0 To Numero - 1
                Lettore.Read()
                Riga = Lettore.Item(0).ToString
                ComboBox6.Items.Add(Riga)
            Next
            Lettore.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the invoice-year list; it only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Lists the distinct invoice years for the numbering series selected in ComboBox10 into
    ''' ComboBox1.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errorHandler
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand
        Dim numero As Integer
        Dim strsql As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        ' Counts distinct years in a derived table so the read loop knows how many rows to expect;
        ' the series is bound as a parameter.
        strsql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=@Numerazione) as T1"
        Dim comando1 As New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        comando1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim lettore1 As MySql.Data.MySqlClient.MySqlDataReader
        lettore1 = comando1.ExecuteReader()
        lettore1.Read()
        numero = lettore1.Item(0)
        lettore1.Close()
        ' Cleared before refilling, so changing series does not leave years from the previous one.
        ComboBox1.Items.Clear()

        If numero <> 0 Then
            ' Same filter as the count query above, so the number of rows matches numero unless
            ' the data changes between the two queries.
            strsql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Fatture WHERE Numerazione=@Numerazione) as T1"
            Dim comando2 As New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
            comando2.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            Dim lettore2 As MySql.Data.MySqlClient.MySqlDataReader
            lettore2 = comando2.ExecuteReader()

            For i = 0 To numero - 1
                lettore2.Read()
                ComboBox1.Items.Add(lettore2.Item(0))
            Next
            lettore2.Close()


            ' The prompt is set as text, not added as an item, so it cannot be picked as a year.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ' With no invoices in this series the combo shows a notice and is disabled, so no year
            ' can be chosen.
            ComboBox1.Text = "Nessuna fattura emessa"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errorHandler: ' error handler 
        ' Closes the connection on error so later fillers start from a closed state and reopen it.
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log",
                           Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
                           & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                           & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub

    ''' <summary>
    ''' Replaces the contents of ComboBox5 with every CodInterno from Materiale, using a count query
    ''' first to size the read loop.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errorHandler
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim Lettore As MySql.Data.MySqlClient.MySqlDataReader
        Dim Num As Integer
        Dim strsql As String
        strsql = "SELECT count(*) FROM Materiale"
        comando = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)

        Lettore = comando.ExecuteReader
        Lettore.Read()
        Num = Lettore.Item(0)
        Lettore.Close()
        ' An empty Materiale table leaves ComboBox5 empty after the Clear above.
        If Num > 0 Then
            strsql = "SELECT CodInterno FROM Materiale"
            comando = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
            Lettore = comando.ExecuteReader
            For p = 0 To Num - 1
                Lettore.Read()
                ComboBox5.Items.Add(Lettore.Item(0))
            Next
            Lettore.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errorHandler: ' error handler 
        ' Closes a reader left open by the failure before the connection is closed; Lettore is
        ' checked for Nothing because the error may occur before any reader exists.
        If Lettore IsNot Nothing AndAlso Not Lettore.IsClosed Then
            Lettore.Close()
        End If
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log",
                           Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
                           & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute _
                           & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub


End Class
