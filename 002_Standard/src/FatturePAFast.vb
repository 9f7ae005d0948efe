' Sets up a Windows form for entering and checking electronic invoices. Load makes sure the local
' support database file and the archive folders exist, then fills the grids and combo boxes. Shown
' loads two web pages, fills the remaining combos, sets today's date and year, and finally sets
' AvvioCompleto to 1. Two Jet connections are fields: objConnection points at the database whose
' path is in Principale.TextBox5, and objConnectionFTPA at FTPADB.mdb in the application folder.
' The fill methods open a connection only when it is closed and close it when they finish. Several
' values, such as the VAT rates and the database path, are read from controls on the Principale
' form.
Imports System.Data.OleDb
Imports System.Net
Imports System.IO
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' The connection string is built when the form instance is created, so a later change to
    ''' Principale.TextBox5 does not reach a form that is already open.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnectionFTPA As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\FTPADB.mdb;Persist Security Info=False")
    ''' <summary>
    ''' TCP00 is created with the form and used only for the one download in Load, and it is
    ''' disposed on both the success path and the failure path.
    ''' </summary>
    Public WithEvents TCP00 As New WebClient
    Public WithEvents TCP00A As WebClient
    ''' <summary>
    ''' Stays 0, the Integer default, until the Shown handler has run every step before its last
    ''' line.
    ''' </summary>
    Dim AvvioCompleto As Integer

    ''' <summary>
    ''' AggiornaDB runs before the support file check, the folder creation and the fill calls.
    ''' </summary>
    Private Sub FatturePAFast_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        AggiornaDB()

        ' The download runs only when the file is missing, so an existing FTPADB.mdb is never
        ' replaced or changed here.
        If Not System.IO.File.Exists(Application.StartupPath & "\FTPADB.mdb") Then
            Try
                Dim StringaFTPA As String = "http://www.fornitore.example/public/Software/FTPADB.mdb.zip"
                ' DownloadFile is synchronous and writes directly to the final path, so a failed
                ' transfer can leave a partial file behind; the Catch below deletes it.
                TCP00.DownloadFile(StringaFTPA, Application.StartupPath & "\FTPADB.mdb")

                If objConnectionFTPA.State = ConnectionState.Closed Then
                    objConnectionFTPA.Open()
                End If

                Dim StringaSQL As Object
                Dim Comando As OleDbCommand
                Dim Adattatore As OleDbDataAdapter

                ' The table is added only to a newly downloaded file, with ID as an autonumber
                ' key, IDFattura and IDFatt as integers and every other column as text(255).
                StringaSQL = "create table FattureElettronichePR12CorpoSalvaDatiGeneraliCP (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))"
                Comando = New OleDbCommand(StringaSQL, objConnectionFTPA)
                Adattatore = Comando.ExecuteScalar()
                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If
                TCP00.Dispose()
            Catch ex As Exception
                TCP00.Dispose()
                If objConnectionFTPA IsNot Nothing AndAlso objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If
                If System.IO.File.Exists(Application.StartupPath & "\FTPADB.mdb") Then
                    System.IO.File.Delete(Application.StartupPath & "\FTPADB.mdb")
                End If
                MsgBox("Il File necessario per le FtPA non è installato ed, al momento, non è possibile scaricarlo dalla rete!" & vbCrLf & "Controllare la connesisone ad internet e riprovare.", MsgBoxStyle.Critical)
                ' Me.Close does not leave this handler, so the folder creation and fill calls
                ' below still run after the message.
                Me.Close()
            End Try
        End If

        ' Each level of the archive tree is checked and created on its own under the application
        ' folder.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\ArchivioFtPR12") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\ArchivioFtPR12")
        End If
        If Not System.IO.Directory.Exists(Application.StartupPath & "\ArchivioFtPR12\File") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\ArchivioFtPR12\File")
        End If
        If Not System.IO.Directory.Exists(Application.StartupPath & "\ArchivioFtPR12\PdA") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\ArchivioFtPR12\PdA")
        End If
        If Not System.IO.Directory.Exists(Application.StartupPath & "\ArchivioFtPR12\iPDAPR12") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\ArchivioFtPR12\iPDAPR12")
        End If

        ' These calls run in a fixed order, after the support file check and the folder setup.
        CaricaIVA()
        Inizializzagriglie()
        riempiiva()
        RiempiComboboxRegimeFiscale()
        RiempiComboboxNatura()
        RiempiComboboxTipoCassaPrevidenziale()
        RiempiTipoDocumento()
        riempicomboclienti()

    End Sub

    ''' <summary>
    ''' Shown fires after the form is first displayed, so this setup happens once the Load work is
    ''' complete.
    ''' </summary>
    Private Sub FatturePAFast_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Navigate starts an asynchronous page load and returns at once, so the rest of this
        ' handler does not wait for the page.
        WebBrowser1.Navigate("https://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=controlla_fattura")
        RiempiComboIDPaese()

        ComboBox15.Items.Add("NO")
        ComboBox15.Items.Add("SI")
        ComboBox15.SelectedIndex = ComboBox15.SelectionStart

        ComboBox13.Items.Add("RT01")
        ComboBox13.Items.Add("RT02")
        RiempicomboboxCausarelRitenuta()
        RiempiTipoDiSpesa()
        CaricaIntestazione()
        ResetDestinatario()
        ResetRitenuta()
        riempicomboNumerazione()
        riempicomboREA()

        ' The invoice date is set to today and the year selector to the current year each time the
        ' form is shown.
        DateTimePicker1.Value = Date.Today
        NumericUpDown1.Value = Date.Today.Year
        CaricaIBAN()

        WebBrowser2.Navigate("https://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=visualizza_file_sdi")

        AvvioCompleto = 1
    End Sub

    ''' <summary>
    ''' Builds the expense-type list from the newest SistemaTSOpzioni row. A blank entry comes
    ''' first, then column 12 adds "AA" and columns 1 to 11 add their codes in order, each only when
    ''' its value is 1. For example, if only columns 6 and 9 are 1, the list is "  ", "AD", "CT" and
    ''' "AD" is selected.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()
        ComboBox10.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringasql As String
        Dim Comando As OleDbCommand
        Dim Lettore As OleDbDataReader
        Dim contaserie As Integer

        ' The count check handles an empty table: the combo stays empty, the connection is closed
        ' and the method returns before Read is called on a reader with no rows.
        stringasql = "SELECT count(*) FROM SistemaTSOpzioni"
        Comando = New OleDbCommand(stringasql, objConnection)
        Lettore = Comando.ExecuteReader()
        Lettore.Read()
        contaserie = Lettore.Item(0)
        Lettore.Close()
        If contaserie = 0 Then
            objConnection.Close()
            Exit Sub
        End If
        ' Sorting by ID in descending order makes the single Read return the row with the highest
        ' ID.
        stringasql = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"
        Dim Comando22 As OleDbCommand = New OleDbCommand(stringasql, objConnection)
        Dim Lettore22 As OleDbDataReader = Comando22.ExecuteReader()
        Lettore22.Read()
        ComboBox10.Items.Add("  ")

        If Lettore22(12) = 1 Then
            ComboBox10.Items.Add("AA")
        End If

        If Lettore22(1) = 1 Then
            ComboBox10.Items.Add("TK")
        End If

        If Lettore22(2) = 1 Then
            ComboBox10.Items.Add("FC")
        End If

        If Lettore22(3) = 1 Then
            ComboBox10.Items.Add("FV")
        End If

        If Lettore22(4) = 1 Then
            ComboBox10.Items.Add("SV")
        End If

        If Lettore22(5) = 1 Then
            ComboBox10.Items.Add("SP")
        End If

        If Lettore22(6) = 1 Then
            ComboBox10.Items.Add("AD")
        End If

        If Lettore22(7) = 1 Then
            ComboBox10.Items.Add("AS")
        End If

        If Lettore22(8) = 1 Then
            ComboBox10.Items.Add("SR")
        End If

        If Lettore22(9) = 1 Then
            ComboBox10.Items.Add("CT")
        End If

        If Lettore22(10) = 1 Then
            ComboBox10.Items.Add("PI")
        End If

        If Lettore22(11) = 1 Then
            ComboBox10.Items.Add("IC")
        End If

        Lettore22.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' "AD" is the default when it is offered; otherwise the blank entry is selected.
        Try
            If ComboBox10.Items.Contains("AD") Then
                ComboBox10.SelectedItem = "AD"
            Else
                ComboBox10.SelectedItem = "  "
            End If
        Catch ex As Exception
            ComboBox10.SelectedItem = "  "
        End Try

    End Sub


    ''' <summary>
    ''' Loads the fixed numbering series PA to PE; a runtime error jumps to Errori, which shows a
    ''' message and appends a line to Error.log.
    ''' </summary>
    Private Sub riempicomboNumerazione()
        On Error GoTo Errori

        ComboBox6.Items.Clear()
        ComboBox6.Items.Add("PA")
        ComboBox6.Items.Add("PB")
        ComboBox6.Items.Add("PC")
        ComboBox6.Items.Add("PD")
        ComboBox6.Items.Add("PE")

        ComboBox6.SelectedIndex = ComboBox6.SelectionStart

' Normal execution also reaches this label, and then Err.Number is 0, so nothing is shown or
' logged.
Errori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim strpath_file As String
            Dim SottoCommand() As String

            strpath_file = Application.StartupPath & "\Error.log"

            ' The 18 pieces are joined into one log line. Hour and minute are not zero-padded, so
            ' 9:07 is written as "9:7".
            ReDim SottoCommand(17)

            SottoCommand(0) = System.DateTime.Now.Day.ToString
            SottoCommand(1) = "/"
            SottoCommand(2) = System.DateTime.Now.Month.ToString
            SottoCommand(3) = "/"
            SottoCommand(4) = System.DateTime.Now.Year.ToString
            SottoCommand(5) = " Ora:"
            SottoCommand(6) = System.DateTime.Now.Hour
            SottoCommand(7) = ":"
            SottoCommand(8) = System.DateTime.Now.Minute
            SottoCommand(9) = " - Error Number: "
            SottoCommand(10) = Err.Number
            SottoCommand(11) = " Line:"
            ' Err.Erl gives the last numbered line before the error, and it is 0 when the
            ' procedure has no line numbers.
            SottoCommand(12) = Err.Erl
            SottoCommand(13) = " in Form "
            SottoCommand(14) = Me.Name.ToString
            SottoCommand(15) = " - Descrizione Tecnica: "
            SottoCommand(16) = Err.Description
            SottoCommand(17) = vbCrLf

            ' AppendAllText creates Error.log if it does not exist and adds each entry to the end.
            System.IO.File.AppendAllText(strpath_file, String.Concat(SottoCommand))
        Else
        End If
    End Sub

    ''' <summary>
    ''' Resets the three grids. DataGridView2 gets four rows, one for each VAT rate from
    ''' Principale.IVA1 to IVA4, with every amount set to "0,00" using a comma decimal. A first rate
    ''' of "0" is shown as "Esente", and a rate of "22" would appear as "22%". DataGridView3 gets a
    ''' single row with two zero amounts.
    ''' </summary>
    Private Sub Inizializzagriglie()
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        DataGridView3.Rows.Clear()

        DataGridView2.Rows.Add(4)
        For x = 0 To 3
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            Select Case x
                Case 0
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(x).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(x).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
        Next x


        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' CheckBox1 is checked again on every grid reset.
        CheckBox1.Checked = True
    End Sub

    ''' <summary>
    ''' Runs the table update routines in a fixed order, with TabProgressivo before
    ''' TabProgressivoOK. It is the first call in Load.
    ''' </summary>
    Private Sub AggiornaDB()
        TabIBAN()

        TabProgressivo()
        TabProgressivoOK()

        TabRigheFtPA12PR121000()

    End Sub
End Class
