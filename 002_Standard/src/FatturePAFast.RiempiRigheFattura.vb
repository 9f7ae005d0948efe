' Loads the saved lines of the invoice selected in DataGridView4 and replays each one through the
' form's line-insert path, then handles the pension-fund and withholding fields. Amount boxes are
' normalised to a comma and two decimals when they lose focus, and every edit refreshes the XML
' preview. objConnection must already be open when the lines are loaded. objConnectionFTPA is
' opened only when closed and is closed again after each lookup on the Modello770S table.
' TipoTrasmissione is concatenated into table names, so it selects which set of tables is read.
Imports System.Data.OleDb
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox158 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox157 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox156 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox166 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' The count is read first, and the loop then reads exactly that many rows from the second
    ''' query on the same IDFattura. Each row's values are placed in the line-entry controls,
    ''' inserted, and the controls are reset before the next row.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim sSQL As String = "SELECT Count(*) FROM FattureElettroniche" & TipoTrasmissione & "CorpoSalvaDatiBeniServiziDL WHERE IDFattura=?"

        Dim objCommand As New OleDbCommand(sSQL, objConnection)
        ' The invoice key comes from column 3 of the grid's current row, so a row must be selected
        ' or CurrentRow.Index throws.
        objCommand.Parameters.AddWithValue("?", DataGridView4.Item(3, DataGridView4.CurrentRow.Index).Value)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim CountR As Integer = objReader.Item(0)
        objReader.Close()
        If CountR > 0 Then

            Dim sSQLx As String = "SELECT * FROM FattureElettroniche" & TipoTrasmissione & "CorpoSalvaDatiBeniServiziDL WHERE IDFattura=?"

            Dim objCommandx As New OleDbCommand(sSQLx, objConnection)
            objCommandx.Parameters.AddWithValue("?", DataGridView4.Item(3, DataGridView4.CurrentRow.Index).Value)
            Dim objReaderx As OleDbDataReader = objCommandx.ExecuteReader()

            ' The loop trusts the earlier count. If the rows change between the two queries, Read
            ' returns False and the item reads below fail.
            For jx = 0 To CountR - 1
                objReaderx.Read()


                ' Column 0 of the line row is the key used to fetch that line's text from the
                ' RigheFt table; a matching row must exist or the read at objReaderS(0) throws.
                Dim sSQLS As String = "SELECT Testo FROM RigheFt" & TipoTrasmissione & "1000 WHERE IDRiga=?"
                Dim objCommandS As New OleDbCommand(sSQLS, objConnection)
                objCommandS.Parameters.AddWithValue("?", objReaderx.Item(0))
                Dim objReaderS As OleDbDataReader = objCommandS.ExecuteReader()
                objReaderS.Read()
                TextBox156.Text = objReaderS(0)
                objReaderS.Close()


                ' The stored value may use a dot as decimal separator; it is turned into the comma
                ' form the form's amount boxes use.
                TextBox157.Text = objReaderx.Item(7).ToString.Replace(".", ",")
                TextBox158.Text = objReaderx.Item(8)
                ComboBox4.SelectedItem = objReaderx.Item(17)
                ' The comparison uses the dot form "0.00", so column 15 is only copied when
                ' TextBox166 holds exactly that text.
                If TextBox166.Text = "0.00" Then
                    TextBox168.Text = objReaderx.Item(15)
                Else
                    TextBox168.Text = ""
                End If
                ' Column 12 is divided by column 7. For example, 100 and "4.00" give "4,00", which
                ' CDbl reads as 4 in a comma-decimal culture; 100 / 4 = 25, and ControlloDecimali
                ' turns that into "25,00". A zero in column 7 gives a non-finite result rather
                ' than a number.
                TextBox5.Text = ControlloDecimali(objReaderx.Item(12) / (CDbl(objReaderx.Item(7).ToString.Replace(".", ",")) * 1))
                TastoInserisciRigaLoad()

                ' Restores the entry defaults (empty text, 0,00 amounts, VAT 22) so the next row
                ' starts from the same state as a fresh manual entry.
                TextBox156.Text = ""
                TextBox157.Text = "0,00"
                TextBox158.Text = ""
                ComboBox4.SelectedItem = "22"
                TextBox168.Text = ""
                TextBox5.Text = "0,00"

            Next
            objReaderx.Close()

        End If


    End Sub

    ''' <summary>
    ''' Validation gates both the insert and the XML refresh. When called from the loading loop, an
    ''' invalid row shows the message and is skipped while the loop continues.
    ''' </summary>
    Private Sub TastoInserisciRigaLoad()

        If ControlloRiga() = False Then
            MsgBox("Dati non validi, ricontrollare i dati della riga da inserire.", MsgBoxStyle.Exclamation)
        Else
            InserimentoRiga()
            VisualizzazioneXML()
        End If

    End Sub



    ''' <summary>
    ''' Formats an untyped value with a comma separator and at least two decimals but never
    ''' truncates. 12.5 becomes "12,5" and then "12,50"; 7 becomes "7,00"; "3,125" is returned
    ''' unchanged.
    ''' </summary>
    Function ControlloDecimali(ByVal Cifra) As String
        Dim Numero As String = Cifra.ToString.Replace(".", ",")
        If Numero.Contains(",") Then


            If Numero(Numero.Length - 2) = "," Then
                Numero = Numero & "0"
            End If
        Else
            Numero = Numero & ",00"
        End If

        Return Numero

    End Function


    Private Sub RiempiComboboxTipoCassaPrevidenziale()
        ' Clearing first keeps repeated calls from duplicating the TC01 to TC22 entries.
        ComboBox16.Items.Clear()
        ComboBox16.Items.Add("TC01 avvocati e procuratori legali")
        ComboBox16.Items.Add("TC02 Dottori commercialisti")
        ComboBox16.Items.Add("TC03 Geometri")
        ComboBox16.Items.Add("TC04 Ingegneri e architetti lib. prof.")
        ComboBox16.Items.Add("TC05 Cassa nazionale del notariato")
        ComboBox16.Items.Add("TC06 Ragionieri e periti commerciali")
        ComboBox16.Items.Add("TC07 ENASARCO")
        ComboBox16.Items.Add("TC08 ENPACL")
        ComboBox16.Items.Add("TC09 ENPAM")
        ComboBox16.Items.Add("TC10 ENPAF")
        ComboBox16.Items.Add("TC11 ENPAV")
        ComboBox16.Items.Add("TC12 ENPAIA")
        ComboBox16.Items.Add("TC13 Imprese spedizione e agenzie marittime")
        ComboBox16.Items.Add("TC14 INPGI")
        ComboBox16.Items.Add("TC15 ONAOSI")
        ComboBox16.Items.Add("TC16 CASAGIT")
        ComboBox16.Items.Add("TC17 EPPI")
        ComboBox16.Items.Add("TC18 EPAP")
        ComboBox16.Items.Add("TC19 ENPAB")
        ComboBox16.Items.Add("TC20 ENPAPI")
        ComboBox16.Items.Add("TC21 ENPAP")
        ComboBox16.Items.Add("TC22 INPS")


    End Sub

    ''' <summary>
    ''' Setting Text here raises TextChanged when the value changes, so leaving a field can also
    ''' trigger the XML refresh.
    ''' </summary>
    Private Sub TextBox83_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox83.Leave
        TextBox83.Text = NumeroConDecimali(TextBox83.Text)
    End Sub

    Private Sub TextBox83_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox83.TextChanged
        VisualizzazioneXML()
    End Sub

    Private Sub TextBox82_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox82.Leave
        TextBox82.Text = NumeroConDecimali(TextBox82.Text)
    End Sub

    ''' <summary>
    ''' The cassa fields call ControllaCassa before the XML refresh, so the preview is rebuilt after
    ''' that check has run.
    ''' </summary>
    Private Sub TextBox82_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox82.TextChanged
        ControllaCassa()

        VisualizzazioneXML()
    End Sub

    Private Sub TextBox84_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox84.Leave
        TextBox84.Text = NumeroConDecimali(TextBox84.Text)
    End Sub

    ''' <summary>
    ''' Clears the default 0,00 on click so the user can type a value without deleting it first.
    ''' </summary>
    Private Sub TextBox84_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox84.MouseClick
        If TextBox84.Text = "0,00" Then
            TextBox84.Text = ""
        End If
    End Sub

    Private Sub TextBox84_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox84.TextChanged
        ControllaCassa()

        VisualizzazioneXML()
    End Sub


    Private Sub TextBox81_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox81.Leave
        TextBox81.Text = NumeroConDecimali(TextBox81.Text)
    End Sub

    Private Sub TextBox81_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox81.TextChanged
        ControllaCassa()

        VisualizzazioneXML()
    End Sub
    ''' <summary>
    ''' Normalises typed text to a comma and exactly two decimals, truncating rather than rounding.
    ''' Non-numeric text gives "0,00", "5" gives "5,00", "5.5" gives "5,50", "5,25" stays as it is,
    ''' and "5,1234" is cut at LastIndexOf(",") + 3 to give "5,12". IsNumeric is evaluated in the
    ''' current culture.
    ''' </summary>
    Function NumeroConDecimali(ByVal Numero As String) As String
        Dim controllonumerico As Boolean = True
        Numero = Numero.Replace(".", ",")
        If Not IsNumeric(Numero) Then
            Return "0,00"
        End If
        If Numero.Contains(",") = False Then
            Return Numero & ",00"
        Else
            If Numero(Numero.Length - 2) = "," Then
                Return Numero & "0"
            Else
                If Numero(Numero.Length - 3) = "," Then
                    Return Numero
                End If
                If controllonumerico = False Then
                    Try
                        Return Numero.Substring(0, Numero.LastIndexOf(",") + 9)
                    Catch ex As Exception
                        Return Numero
                    End Try
                Else

                    Return Numero.Substring(0, Numero.LastIndexOf(",") + 3)

                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Keeps the first two characters of the chosen entry as the code. Text shorter than two
    ''' characters makes Substring throw, and the box is cleared instead.
    ''' </summary>
    Private Sub ComboBox62_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox62.SelectedIndexChanged
        Try
            TextBox85.Text = ComboBox62.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox85.Text = ""
        End Try
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Only RT01 and RT02 set a description; any other value leaves TextBox104 unchanged.
    ''' </summary>
    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        If ComboBox13.Text = "RT01" Then
            TextBox104.Text = "Rit. persone fisiche"
        End If
        If ComboBox13.Text = "RT02" Then
            TextBox104.Text = "Rit. persone giuridiche"
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Rebuilds the causal combo with a blank first entry, followed by every non-blank CODICE
    ''' value. Entries that are empty once spaces are removed are skipped. The count is read first
    ''' and then exactly that many rows are read.
    ''' </summary>
    Private Sub RiempicomboboxCausarelRitenuta()
        ComboBox14.Items.Clear()
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        Dim sSQL As String = "SELECT count(*) FROM Modello770S"
        Dim objCommand As New OleDbCommand(sSQL, objConnectionFTPA)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim CountR As Integer = objReader.Item(0)
        objReader.Close()
        ComboBox14.Items.Add(" ")
        If CountR > 0 Then
            sSQL = "SELECT CODICE FROM Modello770S"
            Dim objCommandx As New OleDbCommand(sSQL, objConnectionFTPA)
            Dim objReaderx As OleDbDataReader = objCommandx.ExecuteReader()
            For jx = 0 To CountR - 1
                objReaderx.Read()
                If objReaderx(0).ToString.Replace(" ", "") <> "" Then
                    ComboBox14.Items.Add(objReaderx(0).ToString)
                End If
            Next
            objReaderx.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
    End Sub

    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged

        TextBox78.Text = RicavaDescrizioneCausale(ComboBox14.Text)
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Returns an empty string when the code has no row, as for the blank " " entry. The connection
    ''' is closed at the end even if it was already open on entry.
    ''' </summary>
    Function RicavaDescrizioneCausale(ByVal codice As String)
        Dim DescrizioneCausale As String = ""
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        Dim sSQL As String = "SELECT count(*) FROM Modello770S WHERE CODICE=?"
        Dim objCommand As New OleDbCommand(sSQL, objConnectionFTPA)
        objCommand.Parameters.AddWithValue("?", codice)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim CountR As Integer = objReader.Item(0)
        objReader.Close()
        If CountR > 0 Then
            sSQL = "SELECT DESCRIZIONE FROM Modello770S WHERE CODICE=?"
            Dim objCommandx As New OleDbCommand(sSQL, objConnectionFTPA)
            objCommandx.Parameters.AddWithValue("?", codice)
            Dim objReaderx As OleDbDataReader = objCommandx.ExecuteReader()
            objReaderx.Read()

            DescrizioneCausale = objReaderx(0).ToString

            objReaderx.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
        Return DescrizioneCausale

    End Function

    Private Sub TextBox76_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox76.Leave
        TextBox76.Text = NumeroConDecimali(TextBox76.Text)
    End Sub

    Private Sub TextBox76_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox76.TextChanged
        VisualizzazioneXML()
    End Sub

    Private Sub TextBox77_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox77.Leave
        TextBox77.Text = NumeroConDecimali(TextBox77.Text)

    End Sub

    Private Sub TextBox77_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox77.MouseClick
        If TextBox77.Text = "0,00" Then
            TextBox77.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs ControllaRitenuta before refreshing the XML, as CheckBox2 does, so both withholding
    ''' inputs go through the same check.
    ''' </summary>
    Private Sub TextBox77_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox77.TextChanged
        ControllaRitenuta()
        VisualizzazioneXML()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ControllaRitenuta()
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' CheckBox10 goes through the same cassa check and XML refresh as the cassa amount fields.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        ControllaCassa()
        VisualizzazioneXML()
    End Sub

    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
        VisualizzazioneXML()
    End Sub


    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
        VisualizzazioneXML()
    End Sub

    Private Sub TextBox86_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox86.TextChanged
        VisualizzazioneXML()
    End Sub


End Class
