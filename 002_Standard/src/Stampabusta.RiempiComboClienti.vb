' Loads client records into a combo box and previews envelope printing. Both use a Jet OLE DB
' connection whose database path comes from Principale.TextBox5. riempicomboclienti first counts
' the Anagrafica rows, then reads IDs and names sorted by company and person name. It stores each
' ID in CLIENTE at the same index as its combo item and preselects the entry whose ID equals
' TextBox1. Button1 calls Stampa, which previews PrintDocument1 or a landscape PrintDocument2
' depending on RadioButton4.
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form instance is created, so Principale.TextBox5
    ''' must already hold the database path by then.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Parallel to ComboBox1.Items: CLIENTE(i) is the ID behind combo item i.
    ''' </summary>
    Dim CLIENTE() As Integer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument

    Private Sub riempicomboclienti()

        On Error GoTo ProcError

        Dim I, M, X As Integer
        Dim SQL As String
        Dim ComandoCliente As OleDbCommand
        Dim dR As OleDbDataReader

        ' Stays -1 when no ID matches TextBox1, so the combo ends up with no selection.
        M = -1
        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SQL = "SELECT count(*) FROM Anagrafica"
        ComandoCliente = New OleDbCommand(SQL, objConnection)
        dR = ComandoCliente.ExecuteReader
        dR.Read()
        ' The count sizes CLIENTE and fixes how many rows the loop reads.
        X = dR.Item(0)
        dR.Close()

        If X > 0 Then
            SQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            ComandoCliente = New OleDbCommand(SQL, objConnection)
            dR = ComandoCliente.ExecuteReader
            ' ReDim gives indices 0 to X, so with 3 rows slots 0 to 2 are filled and slot 3 stays
            ' 0.
            ReDim CLIENTE(X)
            For I = 0 To X - 1
                dR.Read()
                ' A company name gives "ABC Srl (Surname Name)"; a blank one gives just "Surname
                ' Name".
                If dR.Item(1).ToString.TrimEnd(" ") <> "" Then
                    ComboBox1.Items.Add(dR.Item(1) & " (" & dR.Item(2) & " " & dR.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(dR.Item(2) & " " & dR.Item(3))
                End If
                CLIENTE(I) = dR.Item(0)
                If dR.Item(0) = TextBox1.Text Then M = I
            Next
            dR.Close()
        End If

        ComboBox1.SelectedIndex = M

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached also on normal completion, where Err.Number is 0 and nothing is reported.
ProcError:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Stampa()
    End Sub

    Private Sub Stampa()

        ' Checked uses PrintDocument1 with its own page settings; otherwise PrintDocument2 is
        ' forced to landscape.
        If RadioButton4.Checked = True Then
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1

            ' An empty Principale.TextBox8 keeps the default printer.
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If

            PrintPreviewDialog1.ShowDialog()
            ' Disposed right after the modal preview closes; the next call creates a new dialog.
            PrintPreviewDialog1.Dispose()
        Else
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintDocument2.DefaultPageSettings.Landscape = True
            PrintPreviewDialog1.Document = PrintDocument2

            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If

            PrintPreviewDialog1.ShowDialog()
            PrintPreviewDialog1.Dispose()
        End If

    End Sub

End Class
