' Lets the user pick a cash register model and run bulk actions on the receipts listed for it.
' Choosing a model through a radio button or through ComboBox4 stores its table name (TabCassa),
' display name (NomeCassa), marker strings (VerificaS01 to VerificaS05 and StringadiControllo),
' picture and instruction labels. It also clears DataGridView6. The radio handlers write NomeCassa
' into ComboBox4, and the combo handler checks the matching radio button, so the two controls stay
' in step. The bulk update and delete walk DataGridView6 and act only on rows whose column 6 reads
' "Da Inoltrare". They run against the table in TabCassa through objConnection and then reload the
' list with RiempiListaDaTABCassa, so a model must be chosen before either runs.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports System.Security
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Devices
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Data.OleDb.OleDbException

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gives every "Da Inoltrare" row in DataGridView6 the device number typed in TextBox75. Column
    ''' 0 supplies the record ID. It sends one UPDATE per row and then refreshes the grid from the
    ''' table.
    ''' </summary>
    Private Sub ImpostaDispositivoDiTuttoElenco()

        Dim pressio As String = ""

        ' Opens the shared connection only when it is Closed. The Finally block below closes it
        ' again, so the connection is open only for the duration of the loop.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' If a command throws, Finally still closes the connection, but the exception skips the
        ' message and the refresh below.
        Try
        ' With an empty grid the range 0 To -1 runs no iterations, yet the message and refresh
        ' still run.
        For p01 As Integer = 0 To DataGridView6.RowCount - 1
            ' Column 6 carries the send status. Rows with any other value keep their device
            ' number.
            If (DataGridView6.Item(6, p01).Value = "Da Inoltrare") Then
                ' A table name can't be passed as a parameter, so TabCassa is concatenated. In
                ' this file it is only ever set to fixed literals by the radio handlers.
                pressio = "UPDATE " + TabCassa + " SET NumeroDispositivo=? WHERE ID=?"
                ' Each row runs as its own command with no transaction. A failure on row N leaves
                ' rows 0 to N-1 already updated in the table.
                Dim coma As OleDbCommand = New OleDbCommand(pressio, objConnection)
                ' OleDb binds "?" placeholders by position, not by name. The device number must be
                ' added before the ID to match the SET ... WHERE order.
                coma.Parameters.AddWithValue("@NumeroDispositivo", TextBox75.Text)
                coma.Parameters.AddWithValue("@ID", DataGridView6.Item(0, p01).Value)
                Dim dsa As OleDbDataAdapter = coma.ExecuteScalar
            End If
        Next
        Finally
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
        ' Shown only after every row has been processed without an exception.
        MsgBox("Operazione Terminata!", MsgBoxStyle.Information)

        ' Reloads the grid from the table, so the user sees the stored values rather than the
        ' values edited before the update.
        RiempiListaDaTABCassa()
    End Sub
    ''' <summary>
    ''' Help icon that only describes the bulk delete. It performs no action.
    ''' </summary>
    Private Sub PictureBox53_Click(sender As Object, e As EventArgs) Handles PictureBox53.Click
        MsgBox("Elimina TUTTI i documenti 'Da Inoltrare' dell'elenco Visualizzato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Bulk delete button. It requires a non-empty grid and two separate Yes answers before
    ''' EliminaTuttoElenco runs. Answering No to either prompt leaves the data unchanged.
    ''' </summary>
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        If DataGridView6.RowCount > 0 Then
            If MsgBox("Eliminare tutti i documenti 'Da Inoltrare' dell'elenco Visualizzato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The second prompt repeats the question with a "Seconda Conferma" prefix, because
                ' the delete can't be undone from this form.
                If MsgBox("Seconda Conferma." + vbNewLine + "Eliminare tutti i documenti 'Da Inoltrare' dell'elenco Visualizzato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    EliminaTuttoElenco()
                End If
            End If
        Else
            ' Reached when the grid has no rows, for example right after a model switch has
            ' cleared it.
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Deletes from TabCassa every record whose grid row is marked "Da Inoltrare", looking each one
    ''' up by the ID in column 0. Rows with any other status stay. It follows the same open, loop,
    ''' close and refresh sequence as ImpostaDispositivoDiTuttoElenco.
    ''' </summary>
    Private Sub EliminaTuttoElenco()

        Dim pressio As String = ""

        ' Same connection handling as the update routine. It opens the connection only from the
        ' Closed state, and the Finally below closes it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
        ' The loop reads the grid, not the table. Only rows currently shown are candidates, so
        ' changing the model or filter first changes what gets deleted.
        For p01 As Integer = 0 To DataGridView6.RowCount - 1
            If (DataGridView6.Item(6, p01).Value = "Da Inoltrare") Then
                ' "DELETE * FROM" is the Access SQL form accepted by the Jet/ACE OleDb providers.
                pressio = "DELETE * FROM " + TabCassa + " WHERE ID=?"
                Dim coma As OleDbCommand = New OleDbCommand(pressio, objConnection)
                ' The single positional parameter fills the WHERE ID=? placeholder.
                coma.Parameters.AddWithValue("@ID", DataGridView6.Item(0, p01).Value)
                Dim dsa As OleDbDataAdapter = coma.ExecuteScalar
            End If
        Next
        Finally
            ' Runs even when a delete throws, so the shared connection is never left open by this
            ' routine.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
        ' Reached only when every delete succeeded. After an exception, no message appears and the
        ' list isn't refreshed.
        MsgBox("Operazione Terminata!", MsgBoxStyle.Information)

        ' Reloads the list so deleted records disappear from DataGridView6.
        RiempiListaDaTABCassa()

    End Sub
    ''' <summary>
    ''' Help icon for the bulk device-number change that ImpostaDispositivoDiTuttoElenco performs.
    ''' It only shows a message.
    ''' </summary>
    Private Sub PictureBox52_Click(sender As Object, e As EventArgs) Handles PictureBox52.Click
        MsgBox("Modifica TUTTI i numeri 'Dispositivo' dei documenti 'Da Inoltrare' dell'elenco Visualizzato.", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' Configures the form for the Nettuna 250. Like every model handler below, it runs on both
    ''' check and uncheck, so the grid is cleared even for the button being deselected.
    ''' </summary>
    Private Sub RadioButton36_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton36.CheckedChanged
        ' Clearing on every switch prevents rows loaded for one model from being updated or
        ' deleted against another model's table.
        DataGridView6.Rows.Clear()
        If RadioButton36.Checked = True Then
            ' Shares the model's preview image with PictureBox8 by assigning the same Image
            ' reference.
            PictureBox8.Image = PictureBox29.Image
            ' Table used by the bulk update and delete for this model.
            TabCassa = "StoricoTempNettuna250"
            NomeCassa = "Nettuna 250"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 250"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Marker strings for this model's receipt text. Nettuna 250 uses a set that differs
            ' from the other Nettuna models, and StringadiControllo repeats VerificaS04.
            VerificaS01 = "t_fiscale"
            VerificaS02 = "N.SCONTR.FISCALE"
            VerificaS03 = ":"
            VerificaS04 = "TOTALE EURO"
            VerificaS05 = "CASSA"
            StringadiControllo = "TOTALE EURO"
            ' Keeps ComboBox4 in step. If this raises ComboBox4_SelectedIndexChanged, that handler
            ' re-checks the already checked button, which fires no CheckedChanged, so the two
            ' handlers don't loop.
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Nettuna Jet configuration. Its instructions ask for a CSV file instead of the TXT file named
    ''' for the Nettuna 250.
    ''' </summary>
    Private Sub RadioButton39_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton39.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton39.Checked = True Then
            PictureBox8.Image = PictureBox32.Image
            TabCassa = "StoricoTempNettunaJet"
            NomeCassa = "Nettuna Jet"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna Jet"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Column-header style markers shared unchanged by the Nettuna Jet, 600, 3000, 7000 and
            ' 7000 Plus handlers. A change to one set would need repeating in the other four to
            ' keep them alike.
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            ' In this group StringadiControllo is ":" and matches none of the five VerificaS
            ' values.
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Nettuna 600 configuration. It differs from Nettuna Jet only in image, table and name.
    ''' </summary>
    Private Sub RadioButton40_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton40.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton40.Checked = True Then
            PictureBox8.Image = PictureBox33.Image
            TabCassa = "StoricoTempNettuna600"
            NomeCassa = "Nettuna 600"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 600"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Nettuna 3000 configuration, with the same markers as the Nettuna Jet group.
    ''' </summary>
    Private Sub RadioButton37_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton37.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton37.Checked = True Then
            PictureBox8.Image = PictureBox30.Image
            TabCassa = "StoricoTempNettuna3000"
            NomeCassa = "Nettuna 3000"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 3000"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Nettuna 7000 configuration, with the same markers as the Nettuna Jet group.
    ''' </summary>
    Private Sub RadioButton41_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton41.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton41.Checked = True Then
            PictureBox8.Image = PictureBox34.Image
            TabCassa = "StoricoTempNettuna7000"
            NomeCassa = "Nettuna 7000"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 7000"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Nettuna 7000 Plus configuration. Its table name ends in "p" to stay distinct from the
    ''' Nettuna 7000 table.
    ''' </summary>
    Private Sub RadioButton48_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton48.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton48.Checked = True Then
            PictureBox8.Image = PictureBox60.Image
            TabCassa = "StoricoTempNettuna7000p"
            NomeCassa = "Nettuna 7000 Plus"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 7000 Plus"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Chicago 3i configuration. Its markers match MIAMI ecr 3i except VerificaS05, which is "IDT
    ''' CR" here and "IDT SR" there.
    ''' </summary>
    Private Sub RadioButton38_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton38.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton38.Checked = True Then
            PictureBox8.Image = PictureBox31.Image
            TabCassa = "StoricoTempChicago3i"
            NomeCassa = "Chicago 3i"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Chicago 3i"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The leading spaces are part of the literal. Trimming them would change the stored
            ' marker.
            VerificaS01 = "                    EURO"
            VerificaS02 = "CODICE FISCALE CLIENTE"
            VerificaS03 = ":"
            VerificaS04 = "TOTALE EURO"
            VerificaS05 = "IDT CR"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Coris Tech zero5 configuration. StringadiControllo repeats VerificaS01, spaces included.
    ''' </summary>
    Private Sub RadioButton42_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton42.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton42.Checked = True Then
            PictureBox8.Image = PictureBox35.Image
            TabCassa = "StoricoTempCorisTechzero5"
            NomeCassa = "Coris Tech zero5"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Coris Tech zero5"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' A shorter run of leading spaces than the Micrelec and RCH markers. Each model keeps
            ' its own exact width.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "*** "
            VerificaS04 = "N."
            VerificaS05 = ":"
            StringadiControllo = "                    EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 with the selectable model names in display order. Each name must match
    ''' exactly the Case labels in ComboBox4_SelectedIndexChanged, and the NomeCassa written back by
    ''' the radio handlers, for the two controls to stay linked.
    ''' </summary>
    Private Sub RiempiComboCasse()
        ' Clearing first stops repeated calls from adding duplicate entries.
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add("Ditron Nesso")
        ComboBox4.Items.Add("Ditron Quadra")
        ComboBox4.Items.Add("Ditron MI320EJ")
        ComboBox4.Items.Add("Ditron Progress")
        ComboBox4.Items.Add("Ditron RS40EJ")
        ComboBox4.Items.Add("Nettuna 300")
        ComboBox4.Items.Add("Nettuna 250")
        ComboBox4.Items.Add("Nettuna 3000")
        ComboBox4.Items.Add("Nettuna Jet")
        ComboBox4.Items.Add("Nettuna 600")
        ComboBox4.Items.Add("Nettuna 700")
        ComboBox4.Items.Add("Nettuna 7000")
        ComboBox4.Items.Add("Nettuna 7000 Plus")
        ComboBox4.Items.Add("System Connection Elegance Plus 8V")
        ComboBox4.Items.Add("Coris Tech zero5")
        ComboBox4.Items.Add("RCH Globe")
        ComboBox4.Items.Add("KUBE F")
        ComboBox4.Items.Add("MCT Over Globe")
        ComboBox4.Items.Add("MCT Over Touch")
        ComboBox4.Items.Add("RCH Touch Me")
        ComboBox4.Items.Add("Smarty EPM")
        ComboBox4.Items.Add("Smarty TOP")
        ComboBox4.Items.Add("Edit EPM")
        ComboBox4.Items.Add("Big 2 Touch")
        ComboBox4.Items.Add("Chicago 3i")
        ComboBox4.Items.Add("Micrelec M110")
        ComboBox4.Items.Add("Micrelec Mi310")
        ComboBox4.Items.Add("Micrelec Edoplus")
        ComboBox4.Items.Add("RCH TILL")
        ComboBox4.Items.Add("MIAMI ecr 3i")
        ComboBox4.Items.Add("Honda RCH")
        ComboBox4.Items.Add("WINCOR NIXDORF LINK")
        ComboBox4.Items.Add("SAREMA XTX")
    End Sub

    ''' <summary>
    ''' Maps the chosen model name to its radio button. Checking that button raises its
    ''' CheckedChanged, which does the actual configuration.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        Dim prs As String = ComboBox4.Text
        ' Matching needs the exact text. A name with no Case label, or typed text that matches
        ' none, leaves the current model unchanged.
        Select Case prs
            Case "Big 2 Touch"
                RadioButton20.Checked = True
            Case "Chicago 3i"
                RadioButton38.Checked = True
            Case "Coris Tech zero5"
                RadioButton42.Checked = True
            Case "Ditron MI320EJ"
                RadioButton30.Checked = True
            Case "Ditron Progress"
                RadioButton31.Checked = True
            Case "Ditron Nesso"
                RadioButton24.Checked = True
            Case "Ditron RS40EJ"
                RadioButton50.Checked = True
            Case "Ditron Quadra"
                RadioButton25.Checked = True
            Case "KUBE F"
                RadioButton28.Checked = True
            Case "Honda RCH"
                RadioButton34.Checked = True
            Case "Nettuna 250"
                RadioButton36.Checked = True
            Case "Nettuna 3000"
                RadioButton37.Checked = True
            Case "Nettuna 700"
                RadioButton21.Checked = True
            Case "Nettuna Jet"
                RadioButton39.Checked = True
            Case "Nettuna 600"
                RadioButton40.Checked = True
            Case "Nettuna 7000"
                RadioButton41.Checked = True
            Case "Nettuna 7000 Plus"
                RadioButton48.Checked = True
            Case "Nettuna 300"
                RadioButton32.Checked = True
            Case "MCT Over Globe"
                RadioButton29.Checked = True
            Case "MIAMI ecr 3i"
                RadioButton59.Checked = True
            Case "Micrelec M110"
                RadioButton52.Checked = True
            Case "RCH Globe"
                RadioButton51.Checked = True
            Case "RCH Touch Me"
                RadioButton15.Checked = True
            Case "RCH TILL"
                RadioButton57.Checked = True
            Case "Smarty EPM"
                RadioButton16.Checked = True
            Case "Edit EPM"
                RadioButton64.Checked = True
                RadioButton64.Checked = True
            Case "Smarty TOP"
                RadioButton65.Checked = True
            Case "System Connection Elegance Plus 8V"
                RadioButton49.Checked = True
            Case "WINCOR NIXDORF LINK"
                RadioButton35.Checked = True
            Case "MCT Over Touch"
                RadioButton60.Checked = True
            Case "Micrelec Mi310"
                RadioButton61.Checked = True
            Case "Emotiq Note"
                RadioButton62.Checked = True
            Case "SAREMA XTX"
                RadioButton63.Checked = True
            Case "Micrelec Edoplus"
                RadioButton66.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Micrelec M110 configuration. StringadiControllo repeats VerificaS01, spaces included.
    ''' </summary>
    Private Sub RadioButton52_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton52.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton52.Checked = True Then
            PictureBox8.Image = PictureBox78.Image
            TabCassa = "StoricoTempMicrelecM110"
            NomeCassa = "Micrelec M110"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Micrelec M110"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Leading spaces are significant. This marker and the RCH TILL and RCH Globe markers
            ' each use their own exact width.
            VerificaS01 = "                           EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = " ## "
            VerificaS04 = "C.F"
            VerificaS05 = ":"
            StringadiControllo = "                           EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub


    ''' <summary>
    ''' System Connection Elegance Plus 8V configuration. Its markers are letter-spaced, with spaces
    ''' between characters, exactly as written.
    ''' </summary>
    Private Sub RadioButton49_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton49.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton49.Checked = True Then
            PictureBox8.Image = PictureBox74.Image
            TabCassa = "StoricoTempSystemConnectionEleganceP8v"
            NomeCassa = "System Connection Elegance Plus 8V"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa System Connection Elegance Plus 8 V"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Spaces between the letters are part of each marker and must be kept verbatim.
            ' StringadiControllo below repeats VerificaS03.
            VerificaS01 = "E U R O"
            VerificaS02 = "S C ."
            VerificaS03 = "T O T A L E   E U R O"
            VerificaS04 = "S F ."
            VerificaS05 = "Q . T A"
            StringadiControllo = "T O T A L E   E U R O"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Ditron RS40EJ configuration. It uses TXT instructions, and StringadiControllo repeats
    ''' VerificaS02, "TOTALE " with its trailing space.
    ''' </summary>
    Private Sub RadioButton50_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton50.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton50.Checked = True Then
            PictureBox8.Image = PictureBox75.Image
            TabCassa = "StoricoTempDitronRS40EJ"
            NomeCassa = "Ditron RS40EJ"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron RS40EJ"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The trailing text after the spaces is fixed. Only the exact literal, including its
            ' leading spaces, is stored.
            VerificaS01 = "                          EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCONTRINO FISCALE N."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' RCH TILL configuration. StringadiControllo repeats VerificaS01, spaces included.
    ''' </summary>
    Private Sub RadioButton57_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton57.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton57.Checked = True Then
            PictureBox8.Image = PictureBox81.Image
            TabCassa = "StoricoTempRCHTILL"
            NomeCassa = "RCH TILL"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa RCH TILL"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = " S2 "
            VerificaS04 = "C.F. "
            VerificaS05 = ":"
            StringadiControllo = "                            EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' RCH Globe configuration. It shares "TOTALE lmn" with RCH TILL and Coris Tech zero5, but here
    ''' StringadiControllo repeats VerificaS02 instead of VerificaS01.
    ''' </summary>
    Private Sub RadioButton51_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton51.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton51.Checked = True Then
            PictureBox8.Image = PictureBox76.Image
            TabCassa = "StoricoTempRCHGlobe"
            NomeCassa = "RCH Globe"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa RCH Globe"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = " ## "
            VerificaS05 = " R7 "
            ' Unlike RCH TILL, the check string is the total label, not the spaced EURO marker.
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' MIAMI ecr 3i configuration. Only VerificaS05 differs from Chicago 3i, and StringadiControllo
    ''' again repeats VerificaS04.
    ''' </summary>
    Private Sub RadioButton59_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton59.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton59.Checked = True Then
            PictureBox8.Image = PictureBox82.Image
            TabCassa = "StoricoTempMIAMIecr3i"
            NomeCassa = "MIAMI ecr 3i"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa MIAMI ecr 3i"
            Label58.Text = "Istruzioni:" + vbNewLine + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" + vbNewLine + "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbNewLine + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "CODICE FISCALE CLIENTE"
            VerificaS03 = ":"
            VerificaS04 = "TOTALE EURO"
            ' This single value separates the MIAMI ecr 3i settings from the Chicago 3i settings.
            ' Keep it distinct if either model is edited.
            VerificaS05 = "IDT SR"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

End Class
