Imports System.Data.OleDb

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label


#Region "Scrittura + ModificaFattura"

    '--************************************************************
    '-- FORM LOAD
    '--************************************************************

  
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Esegue le seguenti procedure solo se non ci sono errori
        On Error GoTo Utility
        'Creo l'Associazione DATASET-FORM
        'COMBO BOXES: IVA 1 - PAGAMENTO 2
        'DATAGRID: RIGHE FATTURA DA 1 A 14
        'Aggiungo nella griglia libera la propria IVA
        DataGridView2.Rows.Add(4)

        '4% - 10% - 20% Esente


        Dim intContatore As Integer


        ' The loop must stay at 0 To 3 to match the four rows added above; a higher bound would
        ' index a row that does not exist.
        For intContatore = 0 To 3

            DataGridView2.Rows(intContatore).Cells(0).Value = FormattaNumero(("0,00"), 2)

            ' Row order fixes the VAT label: row 0 is Esente, then 4%, 10% and 20%.
            Select Case intContatore

                Case 0
                    DataGridView2.Rows(intContatore).Cells(1).Value = ("Esente")

                Case 1
                    DataGridView2.Rows(intContatore).Cells(1).Value = "4%"


                Case 2
                    DataGridView2.Rows(intContatore).Cells(1).Value = "10%"

                Case 3
                    DataGridView2.Rows(intContatore).Cells(1).Value = "20%"

            End Select

            DataGridView2.Rows(intContatore).Cells(2).Value = FormattaNumero(("0,00"), 2)
            DataGridView2.Rows(intContatore).Cells(3).Value = FormattaNumero(("0,00"), 2)

        Next

        DataGridView3.Rows.Add(1)

        DataGridView3.Rows(0).Cells(0).Value = FormattaNumero(("0,00"), 2)
        DataGridView3.Rows(0).Cells(1).Value = FormattaNumero(("0,00"), 2)


        ' These lists are filled after the grids are set up. An error in any of them jumps to
        ' Utility, so the later lists and the default totals below are skipped.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempicombofatture()


        ' Totals use a comma decimal, like the "0,00" passed to FormattaNumero for the grids.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"

        TextBox10.Text = "1"



        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"



        'Gestione Errori
Utility:
        ' Success also falls through to this label, but Err.Number is then 0, so the message and
        ' log entry appear only after a real error.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
            vbCrLf & ("Contattare il Fornitore del Software per segnalare l'errore."), MsgBoxStyle.OkOnly)
            ' Date and time parts are not zero-padded, so 9:05 on 3 March 2024 is logged as
            ' "3/3/2024 Ora:9:5". The log file in the startup folder is appended to, never
            ' replaced.
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
            Exit Sub
        End If

    End Sub

    '-- Fine Gestione Numero Clienti su finestra principale (successiva all'eliminazione)


    Public Function NumeroClienti()

        ' The count comes from the Fornitori table. The connection is opened only if it is closed
        ' and is left open afterwards; only the reader is closed.
        Dim intNumeroClienti As Integer = 0
        'Apro la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'Dichiaro una variabile di tipo stringa da inserire nell'SQL
        Dim strSQL
        'Creo l'SQL
        strSQL = "SELECT Count(*) FROM Fornitori"
        'Creo una Command
        Dim objCommand As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        'Creo un DataReader
        Dim objDataReader As OleDbDataReader
        'Eseguo il comando e lo butto all'interno del reader
        objDataReader = objCommand.ExecuteReader
        'Mi sposto sul primo record
        objDataReader.Read()
        'Conto il numero dei record
        intNumeroClienti = objDataReader.Item(0)

        'Chiudo il DataReader
        objDataReader.Close()

        ' No return type is declared, so callers get the Integer count as an Object.
        Return (intNumeroClienti)
    End Function


    ''' <summary>
    ''' This only calls riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub

#End Region

End Class
