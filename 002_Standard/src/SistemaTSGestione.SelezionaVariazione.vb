' Fills the variation fields from the row currently selected in DataGridView1, then completes them
' with database lookups. Each query opens the shared objConnection if it is closed and closes it
' again afterwards. Grid column 9 holds the operation ID used to read the cash register number and
' the prepayment state. When TextBox4 reads "Rimborso", the refund record is loaded as well, and a
' numeric column 10 causes the submission outcome to be loaded. PrimaApertura stays 0 while the
' fields are filled and is set to 1 just before the detail list is rebuilt.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox

#Region "Controlli"

#End Region
#Region "Variazione"
    Private Sub SelezionaDaListaVariazione()
        PrimaApertura = 0
        ResetSelezione()
        Dim comando As OleDb.OleDbCommand
        Dim lettore As OleDb.OleDbDataReader
        ' Every space is removed from the protocol value, so "AB 12" becomes "AB12".
        TextBox23.Text = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value.ToString.Replace(" ", "") '-Generato Automaticamente
        TextBox20.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value '-Scelta
        TextBox2.Text = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value '-Scelta
        TextBox6.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value '-Consigliato
        ' With 15 in column 4, the text reads "N° 15 Del " followed by the column 5 value.
        TextBox3.Text = "N° " & DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value & " Del " & DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value '-Consigliato
        DateTimePicker1.Value = DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value '-Scelta
        Operazione = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value '-Scelta
        Protocollo = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value
        ' The payment date defaults to the document date and is replaced below only for prepaid
        ' documents.
        DateTimePicker2.Value = DateTimePicker1.Value
        ' TextBox17 starts as the column 1 value, which is the document ID the refund query below
        ' searches by.
        TextBox17.Text = TextBox6.Text
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando = New OleDb.OleDbCommand("SELECT NumeroCassa,IDOperazione FROM StoricoListaVenditeVariazione WHERE IDOperazione=?", objConnection)
        comando.Parameters.AddWithValue("?", DataGridView1.Item(9, DataGridView1.CurrentRow.Index).Value)
        lettore = comando.ExecuteReader
        ' Only the first matching row is read, and its NumeroCassa goes to TextBox21.
        lettore.Read()
        TextBox21.Text = lettore.Item(0)
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The prepayment box stays disabled unless column 10 turns out to be numeric.
        CheckBox9.Enabled = False
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comando = New OleDb.OleDbCommand("SELECT PagAnticipato,ID,DataPagamento FROM SistemaTSGestione WHERE ID=?", objConnection)
        comando.Parameters.AddWithValue("?", DataGridView1.Item(9, DataGridView1.CurrentRow.Index).Value)
        lettore = comando.ExecuteReader
        lettore.Read()
        ' A stored "SI" marks the document as prepaid and takes the payment date from
        ' DataPagamento; any other value resets the payment date to the document date.
        If lettore.Item(0) = "SI" Then
            CheckBox9.Checked = True
            DateTimePicker2.Value = lettore.Item(2)
        Else
            CheckBox9.Checked = False
            DateTimePicker2.Value = DateTimePicker1.Value
        End If
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The refund record is matched on document ID and document type. A missing row or an
        ' unconvertible field lands in the Catch, which fills the fields with "errore" and "0".
        If TextBox4.Text = "Rimborso" Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Try
                comando = New OleDb.OleDbCommand("SELECT * FROM SistemaTSRimborso WHERE IDDocInvio=? AND TipoDocRimborso=?", objConnection)
                comando.Parameters.AddWithValue("?", TextBox17.Text)
                comando.Parameters.AddWithValue("?", TextBox2.Text)
                lettore = comando.ExecuteReader
                lettore.Read()
                TextBox16.Text = lettore.Item(7) '-IDSistemaTSEsito
                TextBox8.Text = lettore.Item(6) '-DescErrore
                TextBox5.Text = lettore.Item(5) '- CodScarto
                Dim data3 As Date = lettore.Item(4) '-DataScarto
                Dim Stringadata3 As String
                Dim Stringadata4 As String
                ' Month and day get a leading zero below 10, so month 3 becomes 03 and month 11
                ' stays 11, giving a year-month-day text.
                If data3.Month < 10 Then
                    Stringadata3 = "0"
                Else
                    Stringadata3 = ""
                End If
                If data3.Day < 10 Then
                    Stringadata4 = "0"
                Else
                    Stringadata4 = ""
                End If
                TextBox15.Text = data3.Year & "-" & Stringadata3 & data3.Month & "-" & Stringadata4 & data3.Day '- DataScarto
                ' TextBox17 is overwritten with the IDDocInvio actually stored on the refund
                ' record.
                TextBox17.Text = lettore.Item(2) '-IDDocInvio
                TextBox18.Text = lettore.Item(0) '-Lotto
                lettore.Close()
            Catch ex As Exception
                TextBox16.Text = "errore"
                TextBox8.Text = "errore"
                TextBox5.Text = "errore"
                TextBox15.Text = "errore"
                TextBox17.Text = "0"
                TextBox18.Text = "0"
            End Try
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The confirmation message appears whether the refund lookup succeeded or failed.
            MsgBox("Per confermare il Documento da Rimborsare premere il tasto 'OK'.", MsgBoxStyle.Information)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            ' For anything other than a refund, the refund confirmation button is hidden.
            Button16.Visible = False
        End If
        ' A numeric column 10 is taken as the protocol of a submission outcome, so prepayment
        ' becomes editable and the outcome fields are loaded.
        If IsNumeric(DataGridView1.Item(10, DataGridView1.CurrentRow.Index).Value) Then
            CheckBox9.Enabled = True
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            comando = New OleDb.OleDbCommand("SELECT * FROM SistemaTSEsito WHERE Protocollo=?", objConnection)
            comando.Parameters.AddWithValue("?", CStr(DataGridView1.Item(10, DataGridView1.CurrentRow.Index).Value))
            Try
                lettore = comando.ExecuteReader
                lettore.Read()
                TextBox28.Text = lettore.Item(1) '-DataInvio
                TextBox30.Text = lettore.Item(2) '-DataScarto
                TextBox31.Text = lettore.Item(3) '-CodScarto
                TextBox29.Text = lettore.Item(4) '-DescErrore
                ' A non-empty column 7 supplies both the error code and the description from
                ' columns 7 and 8. Otherwise the code comes from column 5 and the description is
                ' left blank.
                If lettore.Item(7).ToString <> "" Then
                    TextBox32.Text = lettore.Item(7) '-CodErrore
                    TextBox33.Text = lettore.Item(8) '-DescErrore
                Else
                    TextBox32.Text = lettore.Item(5) '-CodErrore
                    TextBox33.Text = ""
                End If
                lettore.Close()
                ' EsplicitaErrore runs only after every outcome field was filled. Any exception
                ' skips it and is ignored, leaving earlier values in place.
                EsplicitaErrore()
            Catch ex As Exception
            Finally
                lettore.Close()
            End Try
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        PrimaApertura = 1
        ' The document detail list is refilled only after all header fields are set and
        ' PrimaApertura is 1.
        RiempiListaDettaglioDocumentoVariazione()
    End Sub
#End Region
End Class
