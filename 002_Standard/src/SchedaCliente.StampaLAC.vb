' Prints a contact-lens sheet for the customer open in the form, and manages the lens lists for
' the right (DX) and left (SX) side of a pair of glasses. The print handler draws a shop header
' from the first DatiFatture row, then customer and lens fields taken from the form's text boxes,
' then one block per care product from Table09 rows whose CampoA1 equals TextBox35. CaricaLenti
' fills ComboBox3 and ComboBox4 with "dd-MM-yyyy #ID" entries. Each selection change runs
' caricadatilenti, which parses the ID into TextBox47/TextBox48 and IDlenteDX/IDlenteSX and loads
' the lens date and notes. EliminaLente deletes by those IDs, then reloads the lists and details.
' Most routines open objConnection when it is closed and close it when done, so no caller can rely
' on it staying open.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form
#Region "Stampa"
    ''' <summary>
    ''' Draws the whole sheet on one page at fixed coordinates, reaching down to y = 1040.
    ''' e.HasMorePages is never set, so printing stops after this page.
    ''' </summary>
    Private Sub PrintDocument3_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3.PrintPage
        Dim comando = objConnection.CreateCommand()
        Dim query As String = ""
        ' The readers below need an open connection. Each reader is closed before the next
        ' ExecuteReader because all of them share objConnection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection
        Dim TSQL As String

        Dim righelogo As String = ""

        Dim Font10 As Font
        Dim Font6 As Font
        Dim font9 As Font
        Dim fontB As Font

        ' Font6 is actually 8 pt. It is used for the product lines and notes, while Font10 is used
        ' for customer and lens fields.
        Font6 = New Font("Arial", 8)
        font9 = New System.Drawing.Font("Arial", 9)
        fontB = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        Font10 = New System.Drawing.Font("Arial", 10)

        Dim comm6 As Common.DbCommand
        TSQL = "Select * FROM DatiFatture"

        comm6 = NuovoComando(objConnection, TSQL)
        Dim leggi6 As Common.DbDataReader
        leggi6 = comm6.ExecuteReader
        ' Only the first DatiFatture row is used, and its columns are read by ordinal: 10 is the
        ' logo file path and 1 to 9 are the header lines. This assumes at least one row exists;
        ' otherwise reading column 10 throws.
        leggi6.Read()

        Dim logo As String
        logo = leggi6(10)

        ' With a logo file present, the image fills 60,20 to 260,120 and the text moves right to x
        ' = 270. Without it, the same five lines are drawn from x = 60.
        If File.Exists(logo) Then
            e.Graphics.DrawImage(System.Drawing.Image.FromFile(logo), 60, 20, 200, 100)

            righelogo = leggi6(1).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 270, 20)


            righelogo = leggi6(2).ToString & "   N° " & leggi6(3).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 270, 40)

            righelogo = "CAP " & leggi6(4).ToString & " - " & leggi6(5).ToString & " - " & leggi6(6).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 270, 60)

            righelogo = "Piva " & leggi6(7).ToString & " - CF " & leggi6(8).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 270, 80)

            ' The registration line is drawn only when column 9 is non-empty; a DBNull also gives
            ' "" through ToString, so it is skipped too.
            If Not leggi6(9).ToString = "" Then
                righelogo = "Reg. Sanità N° " & leggi6(9).ToString
                e.Graphics.DrawString(righelogo, font9, Brushes.Black, 270, 100)
            End If
        Else

            righelogo = leggi6(1).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 60, 20)


            righelogo = leggi6(2).ToString & "   N° " & leggi6(3).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 60, 40)

            righelogo = "CAP " & leggi6(4).ToString & " - " & leggi6(5).ToString & " - " & leggi6(6).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 60, 60)

            righelogo = "Piva " & leggi6(7).ToString & " - CF " & leggi6(8).ToString
            e.Graphics.DrawString(righelogo, font9, Brushes.Black, 60, 80)

            If Not leggi6(9).ToString = "" Then
                righelogo = "Reg. Sanità N° " & leggi6(9).ToString
                e.Graphics.DrawString(righelogo, font9, Brushes.Black, 60, 100)
            End If
        End If

        leggi6.Close()

        ' Customer block at x = 50, stepping 20 units down from y = 200 to y = 260. Below it, DX
        ' lens values go at x = 50 and SX values at x = 450, one row per 20 units from y = 380.
        e.Graphics.DrawString(Me.TextBox2.Text & " " & TextBox1.Text, Font10, Brushes.Black, 50, 200)
        e.Graphics.DrawString("Via" & Me.TextBox51.Text & " N° " & TextBox54.Text, Font10, Brushes.Black, 50, 220)
        e.Graphics.DrawString(TextBox3.Text, Font10, Brushes.Black, 50, 240)
        e.Graphics.DrawString("C.F." & TextBox7.Text, Font10, Brushes.Black, 50, 260)

        'Prodotto
        e.Graphics.DrawString("LENTI A CONTATTO", Font10, Brushes.Black, 375, 300)

        'Data Acquisto
        e.Graphics.DrawString("Data Acquisto: " & Me.DateTimePicker2.Value.Date, Font10, Brushes.Black, 350, 320)

        'Occhio DX 
        e.Graphics.DrawString("Occhio DX: ", Font10, Brushes.Black, 150, 360)

        'Occhio SX 
        e.Graphics.DrawString("Occhio SX: ", Font10, Brushes.Black, 550, 360)

        'Produttore 
        e.Graphics.DrawString("Produttore: " & Me.TextBox72.Text, Font10, Brushes.Black, 50, 380)

        'Produttore
        e.Graphics.DrawString("Produttore: " & Me.TextBox61.Text, Font10, Brushes.Black, 450, 380)

        'LAC
        e.Graphics.DrawString("LAC: " & Me.TextBox71.Text, Font10, Brushes.Black, 50, 400)
        'LAC
        e.Graphics.DrawString("LAC: " & Me.TextBox60.Text, Font10, Brushes.Black, 450, 400)

        'Sfera
        e.Graphics.DrawString("Sfera: " & Me.TextBox69.Text, Font10, Brushes.Black, 50, 420)

        'Sfera
        e.Graphics.DrawString("Sfera: " & Me.TextBox58.Text, Font10, Brushes.Black, 450, 420)

        'Cilindro   
        e.Graphics.DrawString("Cilindro: " & Me.TextBox68.Text, Font10, Brushes.Black, 50, 440)
        'Cilindro   
        e.Graphics.DrawString("Cilindro: " & Me.TextBox57.Text, Font10, Brushes.Black, 450, 440)

        'Asse 
        e.Graphics.DrawString("Asse: " & Me.TextBox67.Text, Font10, Brushes.Black, 50, 460)

        'Asse 
        e.Graphics.DrawString("Asse: " & Me.TextBox56.Text, Font10, Brushes.Black, 450, 460)

        'ADD
        e.Graphics.DrawString("ADD: " & Me.TextBox91.Text, Font10, Brushes.Black, 50, 480)
        'ADD
        e.Graphics.DrawString("ADD: " & Me.TextBox92.Text, Font10, Brushes.Black, 450, 480)

        'R.Base
        e.Graphics.DrawString("R.Base: " & Me.TextBox64.Text, Font10, Brushes.Black, 50, 500)
        'R.Base
        e.Graphics.DrawString("R.Base: " & Me.TextBox53.Text, Font10, Brushes.Black, 450, 500)

        'diametro
        e.Graphics.DrawString("Diametro: " & Me.TextBox63.Text, Font10, Brushes.Black, 50, 520)
        'diametro
        e.Graphics.DrawString("Diametro: " & Me.TextBox52.Text, Font10, Brushes.Black, 450, 520)

        'materiale
        e.Graphics.DrawString("Materiale: " & Me.TextBox85.Text, Font10, Brushes.Black, 50, 540)
        'materiale
        e.Graphics.DrawString("Materiale: " & Me.TextBox86.Text, Font10, Brushes.Black, 450, 540)

        'Note LAC
        e.Graphics.DrawString("Note LAC:", fontB, Brushes.Black, 50, 560)
        ' The notes are drawn with a point rather than a layout rectangle, so long text is not
        ' wrapped and runs off the right edge.
        e.Graphics.DrawString(Me.TextBox73.Text, Font6, Brushes.Black, 50, 580)


        e.Graphics.DrawString("LIQUIDI", Font10, Brushes.Black, 375, 620)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Each product block uses the same pattern: select Table09 rows by Codice and the value in
        ' TextBox35, bound to the positional "?" placeholder, and read only the first row. Columns
        ' 3 and 4 form the title, 39 is the last-check date, and 35 to 38 are the note parts.
        TSQL = "SELECT * FROM Table09 WHERE Codice='Liquido' AND CampoA1=?"
        Dim Comando1 = NuovoComando(objConnection, TSQL)
        Comando1.Parameters.AddWithValue("?", TextBox35.Text)
        Dim Leggi1 As Common.DbDataReader
        Leggi1 = Comando1.ExecuteReader


        ' If no row matches, Read returns False and every Item access throws. The empty Catch
        ' blocks then just leave those lines off the page.
        Leggi1.Read()

        ' Each line group has its own Try, so a failing title does not stop the date or notes from
        ' being attempted.
        Try
            e.Graphics.DrawString("SOLUZIONE PER LAC : " & Leggi1.Item(3).ToString & "; " & Leggi1.Item(4).ToString, Font6, Brushes.Black, 50, 640)
        Catch ex As Exception

        End Try


        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & Leggi1.Item(39), Font6, Brushes.Black, 450, 640)
        Catch ex As Exception

        End Try


        Try
            ' Note parts 35+36 go on the first line and 37+38 on the second. Both lines share one
            ' Try, so if the first throws, the second is not drawn either.
            e.Graphics.DrawString("Note : " & Leggi1.Item(35) & Leggi1.Item(36), Font6, Brushes.Black, 50, 660)
            e.Graphics.DrawString("       " & Leggi1.Item(37) & Leggi1.Item(38), Font6, Brushes.Black, 50, 680)
        Catch ex As Exception

        End Try

        Leggi1.Close()


        ' Each block takes 60 units: title and date at y, notes at y+20 and y+40. For example, the
        ' Liquido block uses 640/660/680, so this one starts at 700.
        TSQL = "SELECT * FROM Table09 WHERE Codice='SOLUZIONE DISINFETTANTE' AND CampoA1=?"
        Dim Comando7 = NuovoComando(objConnection, TSQL)
        Comando7.Parameters.AddWithValue("?", TextBox35.Text)
        Dim Leggi7 As Common.DbDataReader
        Leggi7 = Comando7.ExecuteReader


        Leggi7.Read()

        Try
            e.Graphics.DrawString("SOLUZIONE DISINFETTANTE : " & Leggi7.Item(3).ToString & "; " & Leggi7.Item(4).ToString, Font6, Brushes.Black, 50, 700)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & Leggi7.Item(39), Font6, Brushes.Black, 450, 700)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Note : " & Leggi7.Item(35) & Leggi7.Item(36), Font6, Brushes.Black, 50, 720)
            e.Graphics.DrawString("       " & Leggi7.Item(37) & Leggi7.Item(38), Font6, Brushes.Black, 50, 740)
        Catch ex As Exception

        End Try

        Leggi7.Close()

        ' Same pattern for the storage liquid, at y = 760.
        TSQL = "SELECT * FROM Table09 WHERE Codice='LIQUIDO CONSERVAZIONE' AND CampoA1=?"
        Dim Comando5 = NuovoComando(objConnection, TSQL)
        Comando5.Parameters.AddWithValue("?", TextBox35.Text)
        Dim Leggi5 As Common.DbDataReader
        Leggi5 = Comando5.ExecuteReader


        Leggi5.Read()

        Try
            e.Graphics.DrawString("LIQUIDO CONSERVAZIONE : " & Leggi5.Item(3).ToString & "; " & Leggi5.Item(4).ToString, Font6, Brushes.Black, 50, 760)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & Leggi5.Item(39), Font6, Brushes.Black, 450, 760)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Note : " & Leggi5.Item(35) & Leggi5.Item(36), Font6, Brushes.Black, 50, 780)
            e.Graphics.DrawString("       " & Leggi5.Item(37) & Leggi5.Item(38), Font6, Brushes.Black, 50, 800)
        Catch ex As Exception

        End Try

        Leggi5.Close()

        ' Same pattern for the cleaning liquid, at y = 820.
        TSQL = "SELECT * FROM Table09 WHERE Codice='LIQUIDO DETERGENTE' AND CampoA1=?"
        Dim Comando2 = NuovoComando(objConnection, TSQL)
        Comando2.Parameters.AddWithValue("?", TextBox35.Text)
        Dim Leggi2 As Common.DbDataReader
        Leggi2 = Comando2.ExecuteReader


        Leggi2.Read()

        Try
            e.Graphics.DrawString("LIQUIDO DETERGENTE : " & Leggi2.Item(3).ToString & "; " & Leggi2.Item(4).ToString, Font6, Brushes.Black, 50, 820)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & Leggi2.Item(39), Font6, Brushes.Black, 450, 820)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Note : " & Leggi2.Item(35) & Leggi2.Item(36), Font6, Brushes.Black, 50, 840)
            e.Graphics.DrawString("       " & Leggi2.Item(37) & Leggi2.Item(38), Font6, Brushes.Black, 50, 860)
        Catch ex As Exception

        End Try

        Leggi2.Close()


        ' Same pattern for the rinsing liquid, at y = 880.
        TSQL = "SELECT * FROM Table09 WHERE Codice='LIQUIDO RISCIACQUANTE' AND CampoA1=?"
        Dim Comando4 = NuovoComando(objConnection, TSQL)
        Comando4.Parameters.AddWithValue("?", TextBox35.Text)
        Dim Leggi4 As Common.DbDataReader
        Leggi4 = Comando4.ExecuteReader


        Leggi4.Read()

        Try
            e.Graphics.DrawString("LIQUIDO RISCIACQUANTE : " & Leggi4.Item(3).ToString & "; " & Leggi4.Item(4).ToString, Font6, Brushes.Black, 50, 880)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & Leggi4.Item(39), Font6, Brushes.Black, 450, 880)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Note : " & Leggi4.Item(35) & Leggi4.Item(36), Font6, Brushes.Black, 50, 900)
            e.Graphics.DrawString("       " & Leggi4.Item(37) & Leggi4.Item(38), Font6, Brushes.Black, 50, 920)
        Catch ex As Exception

        End Try

        Leggi4.Close()

        ' Same pattern for artificial tears, at y = 940.
        TSQL = "SELECT * FROM Table09 WHERE Codice='LACRIME ARTIFICIALI' AND CampoA1=?"
        Dim Comando6 = NuovoComando(objConnection, TSQL)
        Comando6.Parameters.AddWithValue("?", TextBox35.Text)
        Dim LeggiLacrime As Common.DbDataReader
        LeggiLacrime = Comando6.ExecuteReader


        LeggiLacrime.Read()

        Try
            e.Graphics.DrawString("LACRIME ARTIFICIALI : " & LeggiLacrime.Item(3).ToString & "; " & LeggiLacrime.Item(4).ToString, Font6, Brushes.Black, 50, 940)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & LeggiLacrime.Item(39), Font6, Brushes.Black, 450, 940)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Note : " & LeggiLacrime.Item(35) & LeggiLacrime.Item(36), Font6, Brushes.Black, 50, 960)
            e.Graphics.DrawString("       " & LeggiLacrime.Item(37) & LeggiLacrime.Item(38), Font6, Brushes.Black, 50, 980)
        Catch ex As Exception

        End Try

        LeggiLacrime.Close()

        ' Same pattern for enzymes, the last block, at y = 1000 to 1040.
        TSQL = "SELECT * FROM Table09 WHERE Codice='ENZIMI' AND CampoA1=?"
        Dim Comando8 = NuovoComando(objConnection, TSQL)
        Comando8.Parameters.AddWithValue("?", TextBox35.Text)
        Dim Leggi8 As Common.DbDataReader
        Leggi8 = Comando8.ExecuteReader


        Leggi8.Read()

        Try
            e.Graphics.DrawString("ENZIMI : " & Leggi8.Item(3).ToString & "; " & Leggi8.Item(4).ToString, Font6, Brushes.Black, 50, 1000)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Data Ultimo Controllo : " & Leggi8.Item(39), Font6, Brushes.Black, 450, 1000)
        Catch ex As Exception

        End Try

        Try
            e.Graphics.DrawString("Note : " & Leggi8.Item(35) & Leggi8.Item(36), Font6, Brushes.Black, 50, 1020)
            e.Graphics.DrawString("       " & Leggi8.Item(37) & Leggi8.Item(38), Font6, Brushes.Black, 50, 1040)
        Catch ex As Exception

        End Try

        Leggi8.Close()

        ' Closing here leaves the connection in the closed state the other routines expect on
        ' entry.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

#End Region
    ''' <summary>
    ''' ComboBox1 holds "date #rest". The part before the first '#' is replaced with the new picker
    ''' value and only the first segment after it is kept. If the text has no '#', val(1) throws,
    ''' the exception is swallowed, and the text stays as it was.
    ''' </summary>
    Private Sub DateTimePicker6_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker6.ValueChanged
        If ComboBox1.Text.Length > 0 Then
            Dim val() As Object
            Try
                val = (ComboBox1.Text.Split("#"))
                ComboBox1.Text = DateTimePicker6.Value & " #" & val(1)
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected right-side lens. The customer is synchronised
    ''' through SincronizzaAOL.ModClienteAOL only when the main form's status label reads exactly
    ''' "Rete On Line ON". The button is enabled only while TextBox47 shows an ID.
    ''' </summary>
    Private Sub Button48_Click(sender As System.Object, e As System.EventArgs) Handles Button48.Click
        If MsgBox("Eliminare la lente selezionata?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            EliminaLente("D")
            If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
                SincronizzaAOL.ModClienteAOL(ID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left-side counterpart of Button48_Click, enabled only while TextBox48 shows an ID.
    ''' </summary>
    Private Sub Button49_Click(sender As System.Object, e As System.EventArgs) Handles Button49.Click
        If MsgBox("Eliminare la lente selezionata?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            EliminaLente("S")
            If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
                SincronizzaAOL.ModClienteAOL(ID)
            End If
        End If
    End Sub
  
    ''' <summary>
    ''' Lato is "D" or "S". Any value other than "D" picks IDlenteSX, but the table name is built
    ''' from Lato as given: "D" gives LentiOcchialiDX and "S" gives LentiOcchialiSX.
    ''' </summary>
    Private Sub EliminaLente(Lato)
        Dim IDL As String = "0"
        If Lato = "D" Then
            ' IDlenteDX and IDlenteSX are set by caricadatilenti from the selected list entry.
            IDL = IDlenteDX
        Else
            IDL = IDlenteSX
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Try
            Dim testo As String = "DELETE FROM  LentiOcchiali" & Lato & "X WHERE ID=" & IDL & ""
            Dim comando = NuovoComando(objConnection, testo)
            Dim adattatore As OleDbDataAdapter = comando.ExecuteScalar
            ' The confirmation appears only if the delete did not throw; any error is swallowed
            ' with no message.
            MsgBox("Lente Eliminata.", vbInformation)
        Catch ex As Exception

        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reloading without Scelta reselects the newest remaining lens on that side.
        ' caricadatilenti then refreshes IDs, dates and notes for both sides.
        If Lato = "D" Then
            caricalenteDX()
        Else
            caricalenteSX()
        End If
        caricadatilenti()
    End Sub 'ELIMINALENTE
   

    Private Sub TextBox28_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox28.TextChanged

    End Sub

    ''' <summary>
    ''' The six Leave handlers turn every dot into a comma, so "1.25" becomes "1,25" and values
    ''' always use a comma as the decimal separator.
    ''' </summary>
    Private Sub TextBox23_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox23.Leave
        TextBox23.Text = TextBox23.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox24_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox24.Leave
        TextBox24.Text = TextBox24.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox25_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox25.Leave
        TextBox25.Text = TextBox25.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox26_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox26.Leave
        TextBox26.Text = TextBox26.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox27_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox27.Leave
        TextBox27.Text = TextBox27.Text.Replace(".", ",")
    End Sub

    Private Sub TextBox28_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox28.Leave
        TextBox28.Text = TextBox28.Text.Replace(".", ",")
    End Sub

    ''' <summary>
    ''' Only this text decides whether the DX delete button is usable. caricadatilenti empties it
    ''' when ComboBox3 has no selection.
    ''' </summary>
    Private Sub TextBox47_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox47.TextChanged
        If TextBox47.Text <> "" Then
            Button48.Enabled = True
        Else
            Button48.Enabled = False
        End If
    End Sub

    Private Sub TextBox48_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox48.TextChanged
        If TextBox48.Text <> "" Then
            Button49.Enabled = True
        Else
            Button49.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The first ten characters of the picker's text, with slashes turned to dashes, replace the
    ''' date part of the entry. Everything from index 10 (the " #ID" suffix) is kept. This needs a
    ''' combo text of at least ten characters and a ten-character date part in the picker's text.
    ''' </summary>
    Private Sub DateTimePicker7_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker7.ValueChanged
        If ComboBox3.Text <> "" Then
            ComboBox3.Text = DateTimePicker7.Value.ToString.Substring(0, 10).Replace("/", "-") & ComboBox3.Text.Substring(10, ComboBox3.Text.Length - 10)
        End If
    End Sub

    ''' <summary>
    ''' Same rewrite for the SX list in ComboBox4.
    ''' </summary>
    Private Sub DateTimePicker8_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker8.ValueChanged
        If ComboBox4.Text <> "" Then
            ComboBox4.Text = DateTimePicker8.Value.ToString.Substring(0, 10).Replace("/", "-") & ComboBox4.Text.Substring(10, ComboBox4.Text.Length - 10)
        End If
    End Sub
    ''' <summary>
    ''' Returns the highest Anagrafica ID by reading the first row in descending order. With an
    ''' empty table or any error, the exception is swallowed and val keeps its default of 0.
    ''' </summary>
    Private Function MassimoIDcliente() As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim val As Integer
        Try
            Dim testo As String = "SELECT ID FROM  Anagrafica Order By ID Desc"
            Dim comando = NuovoComando(objConnection, testo)
            Dim leggi As Common.DbDataReader = comando.ExecuteReader
            leggi.Read()
            val = leggi(0)
            leggi.Close()
        Catch ex As Exception

        End Try


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Return val
    End Function

    ''' <summary>
    ''' Binds the DX side to ComboBox3. Scelta is the lens ID to select; when no entry matches it,
    ''' the last entry is chosen.
    ''' </summary>
    Private Sub caricalenteDX(Optional ByVal Scelta As String = "")
        CaricaLenti(ComboBox3, "D", Scelta)
    End Sub

    ''' <summary>
    ''' Binds the SX side to ComboBox4.
    ''' </summary>
    Private Sub caricalenteSX(Optional ByVal Scelta As String = "")
        CaricaLenti(ComboBox4, "S", Scelta)
    End Sub

    ''' <summary>
    ''' Lists the lenses of one side of the glasses shown as "dd-MM-yyyy #ID", oldest first, and
    ''' picks the one with ID Scelta, else the last.
    ''' </summary>
    Private Sub CaricaLenti(ByVal Elenco As ComboBox, ByVal Lato As String, ByVal Scelta As String)
        Elenco.Items.Clear()
        Elenco.Text = ""
        ' TextBox46 holds the glasses key matched against Occhiale. When it is empty, the list
        ' stays empty and nothing gets selected.
        If TextBox46.Text <> "" Then
            For Each Lente As DataRow In LeggiRighe(objConnection, "SELECT ID,Data FROM LentiOcchiali" & Lato & "X WHERE Occhiale=? ORDER BY Data,ID", TextBox46.Text).Rows
                Elenco.Items.Add(CDate(Lente(1)).ToString("dd-MM-yyyy") & " #" & Lente(0))
                ' IDs are compared as strings, so Scelta must be written as the stored ID prints.
                ' Setting SelectedIndex raises SelectedIndexChanged, which runs caricadatilenti.
                If Lente(0).ToString = Scelta Then Elenco.SelectedIndex = Elenco.Items.Count - 1
            Next
        End If
        ' Rows are ordered by Data and then ID, so the fallback picks the newest lens, using the
        ' higher ID when two lenses share a date.
        If Elenco.SelectedIndex < 0 And Elenco.Items.Count > 0 Then Elenco.SelectedIndex = Elenco.Items.Count - 1
    End Sub

    ''' <summary>
    ''' The lenses chosen in ComboBox3 (DX) and ComboBox4 (SX): their IDs (TextBox47, TextBox48, for
    ''' the lens details), dates and notes.
    ''' </summary>
    Private Sub caricadatilenti()
        ' Both sides are refreshed on every call, whichever combo changed.
        For Each Lato As String In {"D", "S"}
            Dim Elenco As ComboBox = If(Lato = "D", ComboBox3, ComboBox4)
            Dim Numero As TextBox = If(Lato = "D", TextBox47, TextBox48)
            Dim Nota As TextBox = If(Lato = "D", TextBox21, TextBox32)
            ' With no selection, the ID and notes boxes are cleared, but IDlenteDX and IDlenteSX
            ' keep their previous values.
            If Elenco.SelectedIndex < 0 Then
                Numero.Text = ""
                Nota.Text = ""
                Continue For
            End If
            ' Takes the text after the last '#'. For example, "dd-MM-yyyy #42" gives "42", which
            ' becomes the side's current lens ID.
            Numero.Text = Elenco.Text.Substring(Elenco.Text.LastIndexOf("#") + 1)
            If Lato = "D" Then IDlenteDX = Numero.Text Else IDlenteSX = Numero.Text
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim Comando = NuovoComando(objConnection, "SELECT Data,Note1,Note2,Note3,Note4 FROM LentiOcchiali" & Lato & "X WHERE ID=?")
            Comando.Parameters.AddWithValue("?", Numero.Text)
            Dim Lettore As Common.DbDataReader = Comando.ExecuteReader()
            Lettore.Read()
            ' The four note columns are joined with no separator. DBNull columns contribute ""
            ' through ToString.
            Nota.Text = Lettore(1).ToString & Lettore(2).ToString & Lettore(3).ToString & Lettore(4).ToString
            Dim Data As Date = Lettore(0)
            Lettore.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Setting the picker fires its ValueChanged handler, which rewrites the combo text
            ' from the picker. Saving the text first and restoring it afterwards keeps the list
            ' entry exactly as loaded.
            Dim Testo As String = Elenco.Text
            If Lato = "D" Then DateTimePicker7.Value = Data Else DateTimePicker8.Value = Data
            Elenco.Text = Testo
        Next
    End Sub

    ''' <summary>
    ''' One handler serves both lists, so selecting in either one reloads both sides.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged, ComboBox4.SelectedIndexChanged
        caricadatilenti()
    End Sub
End Class
