' Loads a saved fiscal receipt from a MySQL database into this form's fields and grids. Choosing a
' month in ComboBox9 runs riempinumeri, which lists that year's and month's receipt numbers in
' ComboBox7. Choosing a number runs caricadatifattura, which calls riempifattura to fill the
' header, VAT, client and note fields, and riempifattura then calls riempirighefattura to fill the
' line grid and add each line into the VAT and total grids. The methods share objConnection: each
' opens it when closed and closes it when done. Failure is reported back through the
' riempifatturaRiuscita flag, and each error shows a message box and appends a line to Error.log
' in the startup folder.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data
Imports System.Windows.Forms.ListBox
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGridView
Imports Microsoft.Office.Interop.Excel
Imports System.Windows
Imports System.IO

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True at the start of riempifattura and set False by the error handlers of riempifattura
    ''' and riempirighefattura. An error trapped inside riempirighefattura does not stop
    ''' riempifattura, so this flag is what carries the failure to caricadatifattura.
    ''' </summary>
    Private riempifatturaRiuscita As Boolean

    ''' <summary>
    ''' Fills ComboBox7 with the receipt numbers for the year in ComboBox1 and the month in
    ''' ComboBox9. It runs a count query first, then a select with the same filter read exactly that
    ''' many times. With no match, the combo shows a placeholder and is disabled.
    ''' </summary>
    Private Sub riempinumeri()
        ' Any runtime error jumps to the handler at label 10.
        On Error GoTo 10
        Dim objCheck As New MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCheck.Connection = objConnection
        Dim sql As String
        sql = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
        Dim PaginaID As New MySqlCommand(sql, objConnection)
        PaginaID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        PaginaID.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim drpageid As MySqlDataReader
        drpageid = PaginaID.ExecuteReader
        drpageid.Read()
        Dim conta As Integer
        conta = drpageid(0)
        drpageid.Close()
        ComboBox7.Items.Clear()
        ' conta bounds the read loop below, and both queries use the same Anno/Mese filter.
        If conta <> 0 Then
            sql = "SELECT Numero FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
            Dim Documenti As New MySqlCommand(sql, objConnection)
            Documenti.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Documenti.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim drid As MySqlDataReader
            drid = Documenti.ExecuteReader
            Dim e As Integer
            For e = 0 To conta - 1
                drid.Read()
                ComboBox7.Items.Add(drid(0))
            Next
            drid.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
10:     If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim AppPath = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(AppPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Ignores the placeholder text. Otherwise it calls cancellafattura before relisting the
    ''' receipt numbers for the new month.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
    End Sub

    ''' <summary>
    ''' Loads the selected receipt. On success it stores the grid row count and a page count at 20
    ''' rows per page; on failure it disables Button6. For example, 21 rows give Int(1 + 1.05 -
    ''' 0.01) = 2 pages, 20 rows give Int(1.99) = 1, and 0 rows give Int(0.99) = 0. The 0.01 keeps
    ''' exact multiples of 20 from rounding up.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        If Not riempifatturaRiuscita Then
            Button6.Enabled = False
            Exit Sub
        End If
        NumeroRighe = DataGridView1.RowCount
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the four VAT rates stored for receipt IDF, each with a percent sign, in column 1 of
    ''' DataGridView2 rows 0 to 3, and passes the same four values to riempiiva. The connection is
    ''' opened if needed and left open for riempifattura's next query.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim drpageid As MySqlDataReader = Nothing
        Try

            Dim sql As Object = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""

            Dim PaginaID As New MySqlCommand(sql, objConnection)
            drpageid = PaginaID.ExecuteReader

            ' When no row exists, Read returns False and reading drpageid(0) throws, which sends
            ' control to the Catch below.
            drpageid.Read()
            DataGridView2.Rows(0).Cells(1).Value = drpageid(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = drpageid(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = drpageid(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = drpageid(3) & "%"
            riempiiva(drpageid(0), drpageid(1), drpageid(2), drpageid(3))
            drpageid.Close()


        Catch ex As Exception
            ' Any failure, including a missing IvaRicFisc row, falls back to FIVA1 to FIVA4. The
            ' reader is closed first because a MySQL connection allows only one open reader, and
            ' later queries reuse the connection.
            If drpageid IsNot Nothing AndAlso Not drpageid.IsClosed Then drpageid.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try


    End Sub

    ''' <summary>
    ''' Holds the text of the loaded receipt's ARTIVA column. A non-empty value makes riempifattura
    ''' show the Table03RF fields.
    ''' </summary>
    Dim ARTIVA As Object
    ''' <summary>
    ''' These are the fallback rates used by RiempicomboIVA and the four values each line is matched
    ''' against in riempirighefattura. As Integer fields they start at 0.
    ''' </summary>
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer
    ''' <summary>
    ''' Loads the receipt whose number is in ComboBox7 and whose year is in ComboBox1. The steps run
    ''' in this order: header fields, the ID, VAT rates, optional ARTIVA fields, day, client name
    ''' and address, lines, and finally the Table01 note. Each query reads only its first row, and
    ''' the receipt ID found here keys every later table.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo 10
        ' Reset before loading so a failure left over from a previous receipt does not remain;
        ' only the error handlers clear it.
        riempifatturaRiuscita = True

        cancellafattura()

        Dim objCheck As New MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCheck.Connection = objConnection

        Dim sql, sql01, sql02, sql03, sql001, sql002 As String
        ' The month in ComboBox9 plays no part here. If several rows share one number and year,
        ' only the first is read.
        sql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmd04 As New MySqlCommand(sql, objConnection)
        cmd04.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd04.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim sqlFV04 As MySqlDataReader
        sqlFV04 = cmd04.ExecuteReader
        sqlFV04.Read()
        ComboBox4.Text = sqlFV04(0)
        TextBox15.Text = sqlFV04(1)
        TextBox16.Text = sqlFV04(2)
        TextBox17.Text = sqlFV04(3)
        ARTIVA = sqlFV04(4).ToString
        sqlFV04.Close()

        sql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim CMD001 As New MySqlCommand(sql, objConnection)
        CMD001.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        CMD001.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim RDR001 As MySqlDataReader
        Dim contafatture As Integer
        RDR001 = CMD001.ExecuteReader
        RDR001.Read()
        contafatture = RDR001(0)
        RDR001.Close()

        ' RiempicomboIVA traps its own errors, so a missing VAT row never reaches this method's
        ' handler.
        RiempicomboIVA(contafatture)

        ' This is the only place ComboBox6 and TextBox13 are made visible; this method never hides
        ' them.
        If ARTIVA <> "" Then
            ' Codice is matched as quoted text against the numeric ID.
            sql = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & contafatture & "'"
            Dim cmd004 As New MySqlCommand(sql, objConnection)
            Dim sqlFV004 As MySqlDataReader
            sqlFV004 = cmd004.ExecuteReader
            sqlFV004.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = sqlFV004(1).ToString
            ComboBox6.Text = sqlFV004(0).ToString
            sqlFV004.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sql = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmd005 As New MySqlCommand(sql, objConnection)
        cmd005.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd005.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim sqlFV05 As MySqlDataReader
        sqlFV05 = cmd005.ExecuteReader
        sqlFV05.Read()
        ' Only the first matching row's Giorno is stored in GIORNO.
        GIORNO = sqlFV05(0)
        sqlFV05.Close()

        ' *** Fatture Locale ***
        Dim ESISTEFATTURALOCALE As Integer = 0

        '*** VERIFICA SE ESISTE LA FATTURA ***
        sql01 = "SELECT RagSociale,Cognome,Nome FROM ClienteRicevutaFiscale WHERE Fattura=" & contafatture & ""
        Dim sqlFV01 As New MySqlCommand(sql01, objConnection)
        Dim sqlFV001 As MySqlDataReader
        sqlFV001 = sqlFV01.ExecuteReader
        sqlFV001.Read()
        ' Builds the ComboBox8 entry from the client name. Company plus surname gives "Company
        ' (Surname Name)", surname without company gives "Surname Name", and anything else gives
        ' the company alone. For example, RagSociale Alfa, Cognome Beta and Nome Gamma select
        ' "Alfa (Beta Gamma)".
        If sqlFV001(0).ToString <> "" And sqlFV001(1).ToString <> "" Then
            ComboBox8.SelectedItem = sqlFV001(0).ToString & " (" & sqlFV001(1).ToString & " " & sqlFV001(2).ToString & ")"
        Else
            If sqlFV001(0).ToString = "" And sqlFV001(1).ToString <> "" Then
                ComboBox8.SelectedItem = sqlFV001(1).ToString & " " & sqlFV001(2).ToString
            Else
                ComboBox8.SelectedItem = sqlFV001(0).ToString
            End If
        End If
        sqlFV001.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Columns are read by position, not in TextBox order: Via (3) goes to TextBox5, N (4) to
        ' TextBox4 and CAP (5) to TextBox3.
        sql01 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & contafatture & ""
        Dim sqlFV03 As New MySqlCommand(sql01, objConnection)
        Dim sqlFV003 As MySqlDataReader
        sqlFV003 = sqlFV03.ExecuteReader
        sqlFV003.Read()

        TextBox20.Text = sqlFV003(0).ToString
        TextBox19.Text = sqlFV003(1).ToString
        TextBox21.Text = sqlFV003(2).ToString
        TextBox3.Text = sqlFV003(5).ToString
        TextBox4.Text = sqlFV003(4).ToString
        TextBox5.Text = sqlFV003(3).ToString
        TextBox7.Text = sqlFV003(6).ToString
        TextBox18.Text = sqlFV003(7).ToString
        TextBox8.Text = sqlFV003(8).ToString
        TextBox9.Text = sqlFV003(9).ToString
        TextBox22.Text = sqlFV003(10).ToString
        sqlFV003.Close()
        ' The flag is set to 1 just before the test, so riempicampicliente runs every time
        ' execution reaches this point.
        ESISTEFATTURALOCALE = 1
        If ESISTEFATTURALOCALE = 1 Then
            riempicampicliente()
        End If

        ' riempirighefattura closes the connection when it finishes and may set
        ' riempifatturaRiuscita False without raising an error here, which is why the next step
        ' reopens the connection.
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' When Table01 has several rows for this receipt, only the first CampoA8 value is shown.
        ' With none, TextBox23 is not touched.
        sql02 = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & contafatture & "'"
        Dim SqlFV02 As New MySqlCommand(sql02, objConnection)
        Dim sqlFVRF02 As MySqlDataReader
        sqlFVRF02 = SqlFV02.ExecuteReader
        sqlFVRF02.Read()

        Dim Avanti As Integer
        Avanti = sqlFVRF02(0)
        sqlFVRF02.Close()

        If Avanti > 0 Then

            sql02 = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & contafatture & "'"
            Dim SqlFV00 As New MySqlCommand(sql02, objConnection)
            Dim ReadFV00 As MySqlDataReader
            ReadFV00 = SqlFV00.ExecuteReader
            ReadFV00.Read()

            TextBox23.Text = ReadFV00(0).ToString

            ReadFV00.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
10:     If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            riempifatturaRiuscita = False
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim AppPath = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(AppPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with one row per receipt line and computes display values for each line.
    ''' It adds those values into the VAT rows of DataGridView2 and the totals row of DataGridView3.
    ''' The receipt ID is looked up again from ComboBox7 and ComboBox1 rather than passed in.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo 10
        Dim objCheck As New MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCheck.Connection = objConnection
        Dim sql As String
        sql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmdCompila02 As New MySqlCommand(sql, objConnection)
        cmdCompila02.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdCompila02.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim sqlCompila02 As MySqlDataReader
        sqlCompila02 = cmdCompila02.ExecuteReader
        sqlCompila02.Read()
        Dim CODCONT As Integer = sqlCompila02(0)
        sqlCompila02.Close()
        sql = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & CODCONT & ""
        Dim cmd As New MySqlCommand(sql, objConnection)
        Dim sqlFV As MySqlDataReader
        sqlFV = cmd.ExecuteReader
        sqlFV.Read()
        Dim contaRigheFattura As Integer = sqlFV(0)
        sqlFV.Close()
        Dim SC As Double = 0 '' SCONTO 

        ' With no lines, no rows are added and no totals change.
        If contaRigheFattura > 0 Then
            ' Rows are added only when the receipt has lines, one per line.
            DataGridView1.Rows.Add(contaRigheFattura)
            ' SELECT * is read by column position, so reordering the table's columns changes which
            ' value lands in each cell. Column 4 is the multiplier (NP), 9 the unit price, 6 the
            ' discount fraction and 7 the amount placed in cell 7.
            sql = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=" & CODCONT & ""
            Dim cmd01 As New MySqlCommand(sql, objConnection)
            Dim sqlFV0 As MySqlDataReader
            sqlFV0 = cmd01.ExecuteReader
            Dim a As Integer
            Dim UNITA, PREZZO, PERCENTUALE, IMPORTO As Double
            Dim IVARIGA As Integer
            For a = 0 To contaRigheFattura - 1
                sqlFV0.Read()
                DataGridView1.Rows(a).Cells(0).Value = sqlFV0(3).ToString
                DataGridView1.Rows(a).Cells(1).Value = sqlFV0(4).ToString
                DataGridView1.Rows(a).Cells(2).Value = sqlFV0(8).ToString
                DataGridView1.Rows(a).Cells(3).Value = sqlFV0(2).ToString

                ' UNITA and PREZZO are Doubles, so assigning the text converts it using the
                ' current culture.
                UNITA = sqlFV0(9).ToString
                PREZZO = sqlFV0(9).ToString
                DataGridView1.Rows(a).Cells(4).Value = Math.Round(UNITA, 2, MidpointRounding.AwayFromZero)
                UNITA = sqlFV0(4) * sqlFV0(9)
                DataGridView1.Rows(a).Cells(5).Value = Math.Round(UNITA, 2, MidpointRounding.AwayFromZero)
                '*** Visualizzazione PERCENTUALE SCONTO ***
                If sqlFV0(6) = 0 Then '' SCONTO
                    DataGridView1.Rows(a).Cells(6).Value = "0"
                    SC = 0
                Else
                    ' A fraction such as 0.1 is shown as 10 and kept in SC for the amount
                    ' calculations below.
                    DataGridView1.Rows(a).Cells(6).Value = sqlFV0(6) * 100 '' SCONTO
                    SC = sqlFV0(6) '' SCONTO
                End If

                '*** Visualizzazione NETTO A PAGARE ***
                DataGridView1.Rows(a).Cells(7).Value = sqlFV0(7)
                UNITA = sqlFV0(4) * sqlFV0(5) - sqlFV0(7) + ((sqlFV0(4) * sqlFV0(5) - sqlFV0(7)) * sqlFV0(6)) '' SCONTO
                ' When cell 7 is non-zero, cell 8 is computed from unrounded per-unit figures and
                ' rounded once. Otherwise cell 8 is the price plus SC times the price, rounded to
                ' cents, then multiplied by the column 4 value; for example, price 10, SC 0.1 and
                ' multiplier 2 give 11 * 2 = 22.
                If CDbl(DataGridView1.Rows(a).Cells(7).Value) <> 0 Then

                    Dim X0, Y0, NP As Double
                    Dim PER, VPCNP, TOTNP As Integer


                    X0 = PREZZO
                    Y0 = DataGridView1.Rows(a).Cells(7).Value
                    NP = DataGridView1.Rows(a).Cells(1).Value
                    ' Assigning to an Integer rounds half to even, so SC 0.125 gives PER 12.
                    PER = SC * 100
                    VPCNP = Math.Round(X0 * NP - Y0, 2, MidpointRounding.AwayFromZero)
                    TOTNP = Math.Round(VPCNP * PER / 100, 2, MidpointRounding.AwayFromZero)
                    ' With X0 = 10, NP = 2, Y0 = 4 and PER = 10, the steps are 10 - 4/2 = 8, 8 *
                    ' 0.10 = 0.8, (10 + 0.8) * 2 = 21.6, and 21.6 minus 4 gives 17.6.
                    DataGridView1.Rows(a).Cells(8).Value = Math.Round(((X0 + ((X0 - (Y0 / NP)) * (PER / 100))) * NP) - Y0, 2, MidpointRounding.AwayFromZero) '' SCONTO 
                Else
                    '*** Visualizzazione IMPONIBILE ***
                    DataGridView1.Rows(a).Cells(8).Value = Math.Round((PREZZO + (PREZZO * (SC * 100 / 100))) - DataGridView1.Rows(a).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(a).Cells(1).Value '' SCONTO 
                End If


                '*** Visualizzazione IVA ***
                Dim esce As Integer = 0

                ' Picks the DataGridView2 row by matching the text of cell 6 against FIVA1 to
                ' FIVA4 in order, and the first equal value wins. When none matches, esce stays 0
                ' and the line counts toward row 0.
                Select Case DataGridView1.Rows(a).Cells(6).Value.ToString()
                    Case FIVA1
                        esce = 0
                        IVARIGA = FIVA1
                    Case FIVA2
                        esce = 1
                        IVARIGA = FIVA2
                    Case FIVA3
                        esce = 2
                        IVARIGA = FIVA3
                    Case FIVA4
                        esce = 3
                        IVARIGA = FIVA4
                End Select
                ' Multiplying each cell value by 1 makes it numeric, so + adds to the running
                ' total instead of joining text. An empty total cell holds Nothing, which counts
                ' as zero.
                DataGridView2.Rows(esce).Cells(0).Value = DataGridView2.Rows(esce).Cells(0).Value + DataGridView1.Rows(a).Cells(5).Value * 1
                DataGridView2.Rows(esce).Cells(2).Value = DataGridView2.Rows(esce).Cells(2).Value + DataGridView1.Rows(a).Cells(7).Value * 1
                DataGridView2.Rows(esce).Cells(3).Value = DataGridView2.Rows(esce).Cells(3).Value + DataGridView1.Rows(a).Cells(8).Value * 1
                ' Row 0 of DataGridView3 gathers the grand totals of cells 7 and 8 over all lines.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(a).Cells(7).Value * 1
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(a).Cells(8).Value * 1
                ' Runs once per row, after that row's values have been added to the totals.
                sistemadecimaliLOAD(a)

            Next
            sqlFV0.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
10:     If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            riempifatturaRiuscita = False
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim AppPath = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(AppPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

End Class
