' Fills the form from one DDT record chosen by ComboBox7 (Numero) and ComboBox1 (Anno). It resets
' the fields with cancellafattura, reads the DDT header fields and the row ID (Rec0), and makes
' sure a ClienteDDT row keyed by that ID exists, inserting a placeholder if none does. It then
' shows the customer fields and calls riempicampicliente and riempirighefattura. Last, it reads
' the transport fields from Table02, matching CampoA1 to Rec0. All queries share the form-level
' objConnection, which is opened on demand, and any runtime error ends in the Gest_Err
' log-and-exit path.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports System.Web
Imports System.IO
Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    Private Sub riempifattura()


        ' Any runtime error below jumps to Gest_Err and the routine never resumes. If a query
        ' returns no row, Read returns False and the following Item access fails, so that case
        ' also ends there.
        On Error GoTo Gest_Err

        Dim Ok As Integer
        Dim objCmdSelect As MySqlCommand
        Dim objCmdSelect2 As MySqlCommand
        Dim objCmdSelect3 As MySqlCommand
        Dim objCmdSelect6 As MySqlCommand
        Dim objCmdSelect7 As MySqlCommand
        Dim objCmdSelect8 As MySqlCommand
        Dim objCmdSelect9 As MySqlCommand
        Dim objCmdSelect10 As MySqlCommand
        Dim objCmdSelect11 As MySqlCommand
        Dim objReader2 As MySqlDataReader
        Dim objReader3 As MySqlDataReader
        Dim objReader6 As MySqlDataReader
        Dim objReader7 As MySqlDataReader
        Dim objReader8 As MySqlDataReader
        Dim objReader9 As MySqlDataReader
        Dim objReader10 As MySqlDataReader
        Dim objReader11 As MySqlDataReader
        Dim Rec0 As Integer
        Dim Trovato As Integer
        Dim sSQL As String
        Dim objCmd As MySqlCommand
        Dim objDataAdapter As MySqlDataAdapter


        Dim objCmd6 As MySqlCommand

        Dim objCmd7 As MySqlCommand

        Dim realdate As Date

        Dim objCmd9 As MySqlCommand


        ' Fields are reset before any query. If a later step fails, the controls filled before the
        ' failure keep their new values and the rest stay as cancellafattura left them.
        cancellafattura()

        objCmdSelect = New MySqlCommand
        ' objConnection is shared at class level. It is opened only when closed, so a connection
        ' already open is reused as is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdSelect.Connection = objConnection

        ComboBox1.Enabled = True


        ' Numero and Anno are passed as the text of the two combo boxes. Only the first matching
        ' row is read.
        sSQL = "SELECT Pagamento,ST,SIN,SIM,nota01 FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"


        objCmd6 = New MySqlCommand(sSQL, objConnection)
        objCmd6.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd6.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader6 = objCmd6.ExecuteReader()

        objReader6.Read()


        ' Column order maps Pagamento to ComboBox4, ST to TextBox15, SIN to TextBox16, SIM to
        ' TextBox17 and nota01 to TextBox23. TextBox23 can be overwritten later from
        ' Table02.CampoA2.
        ComboBox4.Text = objReader6.Item(0).ToString
        TextBox15.Text = objReader6.Item(1).ToString
        TextBox16.Text = objReader6.Item(2).ToString
        TextBox17.Text = objReader6.Item(3).ToString
        TextBox23.Text = objReader6.Item(4).ToString

        objReader6.Close()


        sSQL = "SELECT Giorno FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"


        objCmd7 = New MySqlCommand(sSQL, objConnection)
        objCmd7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader7 = objCmd7.ExecuteReader()

        objReader7.Read()


        TextBox1.Text = objReader7.Item(0).ToString
        objReader7.Close()


        ' Rec0, the DDT row ID, is the key for everything after this point: ClienteDDT.Fattura as
        ' a number and Table02.CampoA1 as quoted text.
        sSQL = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"


        objCmd9 = New MySqlCommand(sSQL, objConnection)
        objCmd9.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd9.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader9 = objCmd9.ExecuteReader()

        objReader9.Read()


        Rec0 = objReader9.Item(0)
        objReader9.Close()


        sSQL = "SELECT Giorno FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"


        objCmd9 = New MySqlCommand(sSQL, objConnection)
        objCmd9.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd9.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader9 = objCmd9.ExecuteReader()

        objReader9.Read()
        ' GIORNO is not declared in this method, so it is class-level state that other routines of
        ' the class can read after this call.
        GIORNO = objReader9.Item(0)
        objReader9.Close()

        Trovato = 0

        objCmdSelect.CommandText = "SELECT count(*) FROM ClienteDDT WHERE Fattura = " & Rec0 & ""
        objCmdSelect2 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader2 = objCmdSelect2.ExecuteReader()
        objReader2.Read()
        ' The count decides between showing the existing customer and inserting a placeholder row.
        Ok = objReader2.Item(0)
        objReader2.Close()


        If Ok > 0 Then

            objCmdSelect.CommandText = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & Rec0 & ""
            objCmdSelect7 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
            objReader7 = objCmdSelect7.ExecuteReader()
            objReader7.Read()

            ' With RagSociale "R", Cognome "C" and Nome "N", the selection text is "R (N C)". With
            ' only Cognome set it is "N C". Otherwise it is RagSociale alone, which is empty when
            ' both are blank.
            If objReader7.Item(0).ToString <> "" And objReader7.Item(1).ToString <> "" Then
                ComboBox8.SelectedItem = objReader7.Item(0).ToString & " (" & objReader7.Item(2).ToString & " " & objReader7.Item(1).ToString & ")"
            ElseIf objReader7.Item(0).ToString = "" And objReader7.Item(1).ToString <> "" Then
                ComboBox8.SelectedItem = objReader7.Item(2).ToString & " " & objReader7.Item(1).ToString
            Else
                ComboBox8.SelectedItem = objReader7.Item(0).ToString
            End If

            objReader7.Close()


        Else


            ' The placeholder has RagSociale 'Nessun Dato', Intestazione 'R' and empty text
            ' everywhere else. It guarantees that the read below finds a row for Rec0.
            sSQL = "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & Rec0 & ",'Nessun Dato','','','','','','','','','','','R')"
            objCmd = New MySqlCommand(sSQL, objConnection)
            objDataAdapter = objCmd.ExecuteScalar()


        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Both branches lead here. Columns go by index: 0 to TextBox20, 1 to TextBox19, 2 to
        ' TextBox21, 3 to TextBox4, 4 to TextBox5, 5 to TextBox7, 6 to TextBox3, 7 to TextBox8, 8
        ' to TextBox9, 9 to TextBox18 and 10 to TextBox22. Intestazione (11) is read but placed in
        ' no control.
        objCmdSelect.CommandText = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & Rec0 & ""
        objCmdSelect3 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader3 = objCmdSelect3.ExecuteReader()
        objReader3.Read()


        TextBox20.Text = objReader3.Item(0).ToString
        TextBox19.Text = objReader3.Item(1).ToString
        TextBox21.Text = objReader3.Item(2).ToString
        TextBox3.Text = objReader3.Item(6).ToString
        TextBox4.Text = objReader3.Item(3).ToString
        TextBox5.Text = objReader3.Item(4).ToString
        TextBox7.Text = objReader3.Item(5).ToString
        TextBox18.Text = objReader3.Item(9).ToString
        TextBox8.Text = objReader3.Item(7).ToString
        TextBox9.Text = objReader3.Item(8).ToString
        TextBox22.Text = objReader3.Item(10).ToString


        objReader3.Close()
        ' Trovato is set to 1 on every path that reaches here, so riempicampicliente always runs
        ' once the customer fields are loaded.
        Trovato = 1


        If Trovato = 1 Then
            riempicampicliente()

        End If


        riempirighefattura()

        ' The open-if-closed guard lets the Table02 reads run even if riempirighefattura leaves
        ' the connection closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'trasporto conducente proprietario 
        objCmdSelect.CommandText = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & Rec0 & "'"
        ' Each of the five Table02 blocks gates its read on count(CampoA2). That count skips
        ' NULLs, so a Table02 row whose CampoA2 is NULL counts as zero and none of the five
        ' transport fields are filled. When rows exist, each block reads its column from the first
        ' row returned.
        objCmdSelect6 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader6 = objCmdSelect6.ExecuteReader()
        objReader6.Read()
        Ok = objReader6.Item(0)
        objReader6.Close()

        If Ok > 0 Then
            objCmdSelect.CommandText = "SELECT CampoA2 FROM Table02 WHERE CampoA1='" & Rec0 & "'"
            objCmdSelect6 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
            objReader6 = objCmdSelect6.ExecuteReader()
            objReader6.Read()
            ' When this block runs, it replaces the nota01 text put into TextBox23 from the DDT
            ' row.
            TextBox23.Text = objReader6.Item(0).ToString
            objReader6.Close()
        End If

        'data 
        objCmdSelect.CommandText = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & Rec0 & "'"
        objCmdSelect7 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader7 = objCmdSelect7.ExecuteReader()
        objReader7.Read()
        Ok = objReader7.Item(0)
        objReader7.Close()

        If Ok > 0 Then
            objCmdSelect.CommandText = "SELECT CampoA3 FROM Table02 WHERE CampoA1='" & Rec0 & "'"
            objCmdSelect7 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
            objReader7 = objCmdSelect7.ExecuteReader()
            objReader7.Read()
            ' CampoA3 is shown as plain text in TextBox26.
            TextBox26.Text = objReader7.Item(0).ToString
            objReader7.Close()
        End If

        'aspetto esteriore dei beni causale del trasporto
        objCmdSelect.CommandText = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & Rec0 & "'"
        objCmdSelect8 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader8 = objCmdSelect8.ExecuteReader()
        objReader8.Read()
        Ok = objReader8.Item(0)
        objReader8.Close()

        If Ok > 0 Then
            objCmdSelect.CommandText = "SELECT CampoA4 FROM Table02 WHERE CampoA1='" & Rec0 & "'"
            objCmdSelect8 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
            objReader8 = objCmdSelect8.ExecuteReader()
            objReader8.Read()
            ' CampoA4 goes to TextBox25.
            TextBox25.Text = objReader8.Item(0).ToString
            objReader8.Close()
        End If

        'inizio trasporto 
        objCmdSelect.CommandText = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & Rec0 & "'"
        objCmdSelect9 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader9 = objCmdSelect9.ExecuteReader()
        objReader9.Read()
        Ok = objReader9.Item(0)
        objReader9.Close()

        If Ok > 0 Then
            objCmdSelect.CommandText = "SELECT CampoA5 FROM Table02 WHERE CampoA1='" & Rec0 & "'"
            objCmdSelect9 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
            objReader9 = objCmdSelect9.ExecuteReader()
            objReader9.Read()
            ' CampoA5 goes to TextBox24.
            TextBox24.Text = objReader9.Item(0).ToString
            objReader9.Close()
        End If

        'data ora inizio trasporto 
        objCmdSelect.CommandText = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & Rec0 & "'"
        objCmdSelect10 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
        objReader10 = objCmdSelect10.ExecuteReader()
        objReader10.Read()
        Ok = objReader10.Item(0)
        objReader10.Close()

        If Ok > 0 Then
            objCmdSelect.CommandText = "SELECT Data01 FROM Table02 WHERE CampoA1='" & Rec0 & "'"
            objCmdSelect11 = New MySqlCommand(objCmdSelect.CommandText, objConnection)
            objReader11 = objCmdSelect11.ExecuteReader()
            objReader11.Read()
            Dim sVariant As String
            ' Data01 is handled as text, and both TryParse and CDate read it by the current
            ' culture's date order. The same text can therefore give a different date on a machine
            ' set to another culture.
            sVariant = objReader11.Item(0).ToString
            ' An empty or unparsable Data01 value falls back to today's date. That date is taken
            ' from Date.Today.
            If Date.TryParse(sVariant, realdate) = True Then
                realdate = CDate(sVariant)
            Else
                sVariant = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
                realdate = Date.Today
            End If
            ' A date outside the picker's MinDate to MaxDate range raises an error here, which
            ' sends control to Gest_Err.
            DateTimePicker1.Value = realdate
            objReader11.Close()
        End If


        ' The connection is closed here on the normal path. The error path closes it in
        ' Gest_Err.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


Gest_Exit:

        Exit Sub

Gest_Err:
        If Err.Number = 0 Then
            Exit Sub
        Else
            ' The message shows the error number and form name, and in Italian asks the user to
            ' contact the software supplier.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error adds one line to Error.log in the startup folder, and the file is created
            ' if missing. Time parts are not padded, so 9 hours and 5 minutes is written "9:5". An
            ' error raised while this handler runs is not caught here: it passes to the caller and
            ' the close below is skipped.
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If

    End Sub
End Class
