' Fills the customer combo box from the Anagrafica table and opens a print preview.
' riempicomboclienti counts the rows, then reads them sorted by company name, surname and first
' name. It adds one display string per row to ComboBox1 and stores that row's ID in CLIENTE at the
' same index, so a combo index maps straight to a customer ID. Stampa picks one of two print
' documents and shows it in a new preview dialog.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Dim problemi As Boolean = False

    Private Sub riempicomboclienti()

        ' Any runtime error jumps to errore; a normal run also falls through to that label, where
        ' Err.Number is 0, so nothing is shown or logged.
        On Error GoTo errore
        problemi = False
        Dim cmdMyCommand As MySqlCommand
        Dim dtrMyReader As MySqlDataReader

        Dim Totcli As Integer
        Dim Ordinamento As String

        Dim ItemSelezionato As Integer = -1

        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Ordinamento = "SELECT count(*) FROM Anagrafica"
        cmdMyCommand = New MySqlCommand(Ordinamento, objConnection)
        dtrMyReader = cmdMyCommand.ExecuteReader
        dtrMyReader.Read()
        Totcli = dtrMyReader.Item(0)
        dtrMyReader.Close()

        If Totcli > 0 Then
            Ordinamento = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim sqlcmd As MySqlCommand = New MySqlCommand(Ordinamento, objConnection)
            Dim sqlDtr As MySqlDataReader = sqlcmd.ExecuteReader()
            ' CLIENTE gets indices 0 to Totcli; with 3 customers the loop fills 0 to 2, matching
            ' combo items 0 to 2.
            ReDim CLIENTE(Totcli)
            For x As Integer = 0 To Totcli - 1
                sqlDtr.Read()
                ' Rows with a blank company name show only surname and first name; otherwise those
                ' names follow in brackets.
                If sqlDtr.Item(1).ToString.TrimEnd(" "c) <> "" Then
                    ComboBox1.Items.Add(sqlDtr.Item(1) & " (" & sqlDtr.Item(2) & " " & sqlDtr.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(sqlDtr.Item(2) & " " & sqlDtr.Item(3))
                End If

                CLIENTE(x) = sqlDtr.Item(0)
                ' With no ID equal to TextBox1, the index stays -1 and the combo shows no
                ' selection.
                If sqlDtr.Item(0) = TextBox1.Text Then ItemSelezionato = x
            Next
            sqlDtr.Close()
        End If
        ComboBox1.SelectedIndex = ItemSelezionato
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errore:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Stampa()
    End Sub
    Private Sub Stampa()
        If RadioButton4.Checked Then
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            PrintPreviewDialog1.ShowDialog()
            PrintPreviewDialog1.Dispose()
        Else
            PrintPreviewDialog1 = New PrintPreviewDialog()
            ' The second document always previews in landscape; the printer name from
            ' Principale.TextBox8 is applied only when not empty.
            PrintDocument2.DefaultPageSettings.Landscape = True
            PrintPreviewDialog1.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            PrintPreviewDialog1.ShowDialog()
            PrintPreviewDialog1.Dispose()
        End If
    End Sub
End Class
