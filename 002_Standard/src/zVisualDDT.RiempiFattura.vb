' Fills the form with rows of table DDT, chosen by year (ComboBox1) and month (ComboBox9).
' Choosing a month lists that period's note numbers in ComboBox7. Choosing a number pulls the
' note's header, VAT rates, client data, Table02 fields and date into the controls, then sizes the
' row pages. riempinumeri and riempifattura open the shared objConnection when it is closed and
' close it at the end. They report failures through a message box and a line appended to Error.log
' in the startup folder.
Imports System.Data.OleDb
Imports System.Data
Imports System.IO
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled from Table02 by riempifattura: TextBox25 from CampoA4, DateTimePicker1 from Data01,
    ''' TextBox26 from CampoA3.
    ''' </summary>
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Counts the notes for the chosen year and month first, then reads exactly that many Numero
    ''' values into ComboBox7.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errorhandler
        Dim cerca As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cerca.Connection = objConnection
        Dim sqlstring As String
        Dim comando As MySqlCommand
        Dim ris As MySqlDataReader
        sqlstring = "SELECT count(*) FROM DDT WHERE Anno=@anno AND Mese=@mese"
        Dim cmds As MySqlCommand = New MySqlCommand(sqlstring, objConnection)
        cmds.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmds.Parameters.AddWithValue("@mese", ComboBox9.Text)
        Dim reader As MySqlDataReader
        reader = cmds.ExecuteReader()
        reader.Read()
        Dim Quanti As Integer = reader(0)
        reader.Close()
        ComboBox7.Items.Clear()
        ' With no notes the combo shows a placeholder and is disabled, so no number can be chosen
        ' and riempifattura is not reached from it.
        If Quanti <> 0 Then
            sqlstring = "SELECT Numero FROM DDT WHERE Anno=@anno AND Mese=@mese"
            comando = New MySqlCommand(sqlstring, objConnection)
            comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
            comando.Parameters.AddWithValue("@mese", ComboBox9.Text)
            ris = comando.ExecuteReader()
            ' The loop trusts the earlier count; a row added between the two queries is not
            ' listed.
            For index As Integer = 0 To Quanti - 1
                ris.Read()
                ComboBox7.Items.Add(ris(0))
            Next
            ris.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False
        End If

        ' Reached only on success; the normal path then falls through the errorhandler label with
        ' Err.Number at 0, so nothing is logged.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errorhandler:
        ' Any error inside the procedure jumps here via On Error GoTo; the log line records the
        ' number, Err.Erl and description with day/month/year and hour:minute.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " & Me.Name.ToString() & _
           vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileERR As String = Application.StartupPath() & "\Error.log"
            System.IO.File.AppendAllText(fileERR, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                                         " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " + Err.Description + _
                                         vbNewLine)
        Else

        End If
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' The placeholder entry is ignored, so the list is rebuilt only for a real month.
        If ComboBox9.Text = "Selezionare" Then
        Else
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If

    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
    End Sub
    ''' <summary>
    ''' Runs riempifattura first, because the paging values below depend on the rows DataGridView1
    ''' holds afterwards.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages of 20 rows rounded up: 20 rows gives Int(1 + 1 - 0.01) = Int(1.99) = 1 page, 21
        ' rows gives Int(2.04) = 2, and 0 rows gives Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the four VAT rates stored for note IDF in column 1 of DataGridView2's first four rows
    ''' and passes the same values to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim rc As MySqlDataReader = Nothing
        Try
            Dim sqlstringc As Object = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            Dim comandoc As MySqlCommand = New MySqlCommand(sqlstringc, objConnection)
            rc = comandoc.ExecuteReader()
            ' When IvaFatture has no row for IDF, Read returns False and reading rc(0) throws, so
            ' the Catch block supplies the rates.
            rc.Read()

            DataGridView2.Rows(0).Cells(1).Value = rc(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = rc(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = rc(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = rc(3) & "%"

            riempiiva(rc(0), rc(1), rc(2), rc(3))
            rc.Close()
        Catch ex As Exception
            ' A note with no rates of its own leaves its reader open, and the connection takes one.
            If rc IsNot Nothing Then rc.Close()
            ' Fallback rates come from the form's FIVA1 to FIVA4 fields, used in the same order as
            ' iva1 to iva4.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    ''' <summary>
    ''' Every lookup keys on number and year only, not month; if several rows match, Read takes the
    ''' first. The DDT ID read here links ClienteDDT, IvaFatture and Table02 to this note.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errorhandler
        ' Clears the previous note's values before any query, so a failure part way leaves no mix
        ' of old and new data.
        cancellafattura()
        Dim cerca As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cerca.Connection = objConnection
        Dim sqlstring As String
        Dim comando As MySqlCommand
        Dim ris As MySqlDataReader
        Dim strNumFattura As Integer
        sqlstring = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        comando = New MySqlCommand(sqlstring, objConnection)
        comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        ris = comando.ExecuteReader()
        ris.Read()
        ' TextBox23 gets nota01 here but is overwritten later when Table02 has a CampoA2 value for
        ' this note.
        ComboBox4.Text = ris(0).ToString
        TextBox15.Text = ris(1).ToString
        TextBox16.Text = ris(2).ToString
        TextBox17.Text = ris(3).ToString
        TextBox23.Text = ris(4).ToString
        ris.Close()
        sqlstring = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        comando = New MySqlCommand(sqlstring, objConnection)
        comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        ris = comando.ExecuteReader()
        ris.Read()
        strNumFattura = ris(0)
        ris.Close()
        ' Called with the connection open; RiempicomboIVA does not close it, so the queries that
        ' follow still run.
        RiempicomboIVA(strNumFattura)

        sqlstring = "SELECT Giorno FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        comando = New MySqlCommand(sqlstring, objConnection)
        comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        ris = comando.ExecuteReader()
        ris.Read()
        ' GIORNO is a form-level field, so the note's day stays available after this procedure
        ' returns.
        GIORNO = ris(0)
        ris.Close()

        Dim CLIENTEDA As Integer = 0

        'CLIENTE LEGGO DALLA TABELLA ClienteDDT
        Dim rclientedatifattura As MySqlDataReader
        Dim rclientedatifattur As MySqlDataReader

        sqlstring = "SELECT RagSociale,Cognome,Nome FROM ClienteDDT WHERE Fattura=" & strNumFattura & ""
        rclientedatifattura = New MySqlCommand(sqlstring, objConnection).ExecuteReader
        rclientedatifattura.Read()

        ' Builds text in the form of ComboBox8's entries: company "Acme" with surname "Rossi" and
        ' name "Mario" gives "Acme (Rossi Mario)", no company gives "Rossi Mario", and no surname
        ' gives just "Acme". SelectedItem is matched against the existing entries, so the format
        ' must agree with how they were added.
        If rclientedatifattura(0).ToString <> "" And rclientedatifattura(1).ToString <> "" Then
            ComboBox8.SelectedItem = rclientedatifattura(0).ToString & " (" & rclientedatifattura(1).ToString & " " & rclientedatifattura(2).ToString & ")"
        ElseIf rclientedatifattura(0).ToString = "" And rclientedatifattura(1).ToString <> "" Then
            ComboBox8.SelectedItem = rclientedatifattura(1).ToString & " " & rclientedatifattura(2).ToString
        Else
            ComboBox8.SelectedItem = rclientedatifattura(0).ToString
        End If
        rclientedatifattura.Close()

        ' Guard in case a step above left the connection closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Intestazione is selected but not copied to any control; the other columns go to the
        ' address, tax and location boxes by index.
        sqlstring = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & strNumFattura & ""
        rclientedatifattur = New MySqlCommand(sqlstring, objConnection).ExecuteReader
        rclientedatifattur.Read()

        TextBox20.Text = rclientedatifattur(0).ToString
        TextBox19.Text = rclientedatifattur(1).ToString
        TextBox21.Text = rclientedatifattur(2).ToString

        ' Index order differs from box order: CAP goes to TextBox3, N to TextBox4, Via to
        ' TextBox5, Città to TextBox7.
        TextBox3.Text = rclientedatifattur(5).ToString
        TextBox4.Text = rclientedatifattur(4).ToString
        TextBox5.Text = rclientedatifattur(3).ToString
        TextBox7.Text = rclientedatifattur(6).ToString

        TextBox18.Text = rclientedatifattur(7).ToString
        TextBox8.Text = rclientedatifattur(8).ToString
        TextBox9.Text = rclientedatifattur(9).ToString
        TextBox22.Text = rclientedatifattur(10).ToString
        rclientedatifattur.Close()
        ' Reaching this line means both client reads succeeded, because any error jumps straight
        ' to errorhandler.
        CLIENTEDA = 1

        If CLIENTEDA = 1 Then
            riempicampicliente()
        End If

        riempirighefattura()
        Dim numerocampi As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim rCampi As MySqlDataReader
        Dim rCamp As MySqlDataReader

        ' The Table02 key is compared as a quoted string. count(CampoA2) counts only non-null
        ' CampoA2 values, so a Table02 row whose CampoA2 is null is treated as absent for every
        ' field below, Data01 included.
        sqlstring = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
        comando = New MySqlCommand(sqlstring, objConnection)
        rCampi = comando.ExecuteReader()
        rCampi.Read()
        numerocampi = rCampi(0)
        rCampi.Close()
        If numerocampi > 0 Then
            sqlstring = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
            comando = New MySqlCommand(sqlstring, objConnection)
            rCamp = comando.ExecuteReader()
            rCamp.Read()

            TextBox23.Text = rCamp(0).ToString
            rCamp.Close()
        End If

        Dim rCampi1 As MySqlDataReader
        Dim rCamp1 As MySqlDataReader

        ' The same count is repeated before each field, and each field is read from the first
        ' matching row only.
        sqlstring = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
        comando = New MySqlCommand(sqlstring, objConnection)
        rCampi1 = comando.ExecuteReader()
        rCampi1.Read()
        numerocampi = rCampi1(0)
        rCampi1.Close()
        If numerocampi > 0 Then
            sqlstring = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
            comando = New MySqlCommand(sqlstring, objConnection)
            rCamp1 = comando.ExecuteReader()
            rCamp1.Read()
            TextBox26.Text = rCamp1(0).ToString
            rCamp1.Close()
        End If
        Dim rCampi2 As MySqlDataReader
        Dim rCamp2 As MySqlDataReader

        sqlstring = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
        comando = New MySqlCommand(sqlstring, objConnection)
        rCampi2 = comando.ExecuteReader()
        rCampi2.Read()
        numerocampi = rCampi2(0)
        rCampi2.Close()
        If numerocampi > 0 Then
            sqlstring = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
            comando = New MySqlCommand(sqlstring, objConnection)
            rCamp2 = comando.ExecuteReader()
            rCamp2.Read()
            TextBox25.Text = rCamp2(0).ToString
            rCamp2.Close()
        End If

        Dim rCampi3 As MySqlDataReader
        Dim rCamp3 As MySqlDataReader

        sqlstring = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
        comando = New MySqlCommand(sqlstring, objConnection)
        rCampi3 = comando.ExecuteReader()
        rCampi3.Read()
        numerocampi = rCampi3(0)
        rCampi3.Close()
        If numerocampi > 0 Then
            sqlstring = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
            comando = New MySqlCommand(sqlstring, objConnection)
            rCamp3 = comando.ExecuteReader()
            rCamp3.Read()
            TextBox24.Text = rCamp3(0).ToString
            rCamp3.Close()
        End If
        Dim rCampi4 As MySqlDataReader
        Dim rCamp4 As MySqlDataReader

        sqlstring = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
        comando = New MySqlCommand(sqlstring, objConnection)
        rCampi4 = comando.ExecuteReader()
        rCampi4.Read()
        numerocampi = rCampi4(0)
        rCampi4.Close()
        If numerocampi > 0 Then
            Dim CampDATA01 As String
            Dim data01 As Date

            sqlstring = "SELECT Data01 FROM Table02 WHERE CampoA1='" & strNumFattura & "'"
            comando = New MySqlCommand(sqlstring, objConnection)
            rCamp4 = comando.ExecuteReader()
            rCamp4.Read()
            CampDATA01 = rCamp4(0).ToString

            ' A stored value that does not parse as a date falls back to today's date, built from
            ' its day, month and year.
            If Date.TryParse(CampDATA01, data01) Then
                data01 = CDate(CampDATA01)
            Else
                data01 = CDate(Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year)
            End If
            DateTimePicker1.Value = data01
            rCamp4.Close()
        End If


        ' Closing here leaves the connection closed for the next selection, which reopens it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errorhandler:
        If Err.Number <> 0 Then
            ' On the error path the connection is closed first, so a failed load does not leave it
            ' open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " & Me.Name.ToString() & _
           vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileERR As String = Application.StartupPath() & "\Error.log"
            System.IO.File.AppendAllText(fileERR, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                                         " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " + Err.Description + _
                                         vbNewLine)
        Else

        End If
    End Sub

End Class
