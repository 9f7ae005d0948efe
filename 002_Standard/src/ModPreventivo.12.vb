Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Prepares the tax summary grids, then fills every list. Any error jumps to ErrorHandler,
    ''' which shows a message and appends a line to Error.log in the startup folder.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        'BASTA LASCIARE DISABILITATO TextBox1
        'CARICA LE INFORMAZIONI DEL DOCUMENTO, CREA I CODICI DEGLI ARTICOLI CON UNA COLLEGAMENTO ALLE GIACENZE
        'i codici non possono essere cambiati al contrario delle giacenze
        Dim ii As Integer
        ' One row per tax rate. Row 0 to 3 take IVA1 to IVA4 from Principale in that order, so row
        ' index and rate must stay paired.
        DataGridView2.Rows.Add(4)
        For ii = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, matching the "0,00" used
            ' for the totals below.
            DataGridView2.Rows(ii).Cells(0).Value = "0,00"

            Select Case ii
                Case 0
                    DataGridView2.Rows(ii).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(ii).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(ii).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(ii).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select

            DataGridView2.Rows(ii).Cells(2).Value = "0,00"
            DataGridView2.Rows(ii).Cells(3).Value = "0,00"
        Next ii
        ' A single row holding two totals, both starting at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' The rates are passed in the same order as the rows of DataGridView2.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        Exit Sub
ErrorHandler:
        ' Handle the error.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'in tutti gli error handler aggiorna il file di log
            Dim sPath As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are not zero-padded, so 9:05 is written as "9:5".
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns the row count of Anagrafica. Count(*) counts every row. The connection is opened if
    ''' closed and left open afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        ' Contare i Clienti senza contare i record vuoti
        Dim SQL As Object
        Dim comando As OleDbCommand
        Dim lettore As OleDbDataReader
        Dim numero As Integer = 0

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        SQL = "SELECT Count(*) FROM Anagrafica"
        comando = New OleDbCommand(SQL, objConnection)
        lettore = comando.ExecuteReader
        lettore.Read()
        ' Count(*) always returns exactly one row, so this Read has a value to give.
        numero = lettore(0)

        lettore.Close()

        Return numero
    End Function

    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value. It counts first, then reads exactly that many rows
    ''' in the order returned.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim comando As OleDbCommand
        Dim comando4 As OleDbCommand
        Dim lettore As OleDbDataReader
        Dim lettore4 As OleDbDataReader
        Dim SQL As Object
        Dim art As String
        Dim c As Integer
        Dim d As Integer

        'conta gli articoli registrati e li carica nella combobox
        SQL = "SELECT count(*) FROM ARTIVA "
        comando4 = New OleDbCommand(SQL, objConnection)
        lettore4 = comando4.ExecuteReader
        lettore4.Read()
        d = lettore4(0)
        lettore4.Close()

        SQL = "SELECT ARTIVA FROM ARTIVA "
        comando = New OleDbCommand(SQL, objConnection)
        lettore = comando.ExecuteReader
        If d > 0 Then
            For c = 0 To d - 1
                lettore.Read()
                art = lettore(0).ToString
                ComboBox6.Items.Add(art)
            Next c
            lettore.Close()
        End If

        ' The connection is closed at the end, so the next caller must reopen it, as each loader
        ' here does.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Only the year list is filled here.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
End Class
