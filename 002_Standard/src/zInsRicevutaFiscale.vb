' Prepares the form for issuing a fiscal receipt (ricevuta fiscale). On load it seeds the rate
' grid and a zero row, fills the combo boxes and proposes the next receipt number for the current
' year. Most helpers share objConnection: they open it if closed, run a count query followed by a
' second query, and close it at the end. The clients combo and the CLIENTE array are filled
' together so their indexes match. Errors jump to label L0, which closes the connection, shows a
' message and appends a line to Error.log.
Imports MySql.Data.MySqlClient

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label25 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column15 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column16 As DataGridViewTextBoxColumn
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog

    ''' <summary>
    ''' Built once, when the form instance is created, from Principale's text boxes; connection
    ''' settings edited there afterwards do not reach this instance.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' CLIENTE(i) holds the Anagrafica ID for ComboBox1 item i, because riempicomboclienti fills
    ''' both in the same loop and in the same order.
    ''' </summary>
    Dim CLIENTE() As Integer

    Private Sub zInsRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any runtime error skips the rest of Load and lands at L0, so controls after the failing
        ' step keep their designer defaults.
        On Error GoTo L0
        Dim INDICE As Integer
        ' Four rows, one per rate from Principale; a rate of "0" in IVA1 is shown as "Esente", and
        ' any other value gets a "%" suffix, so IVA2 = "22" becomes "22%".
        DataGridView2.Rows.Add(4)
        For INDICE = 0 To 3
            ' Amounts use a comma as decimal separator ("0,00"), matching the other zeroed fields
            ' set below.
            DataGridView2.Rows(INDICE).Cells(0).Value = "0,00"
            If INDICE = 0 Then
                If Principale.IVA1.Text = "0" Then
                    DataGridView2.Rows(INDICE).Cells(1).Value = "Esente"
                Else
                    DataGridView2.Rows(INDICE).Cells(1).Value = Principale.IVA1.Text & "%"
                End If
            ElseIf INDICE = 1 Then
                DataGridView2.Rows(INDICE).Cells(1).Value = Principale.IVA2.Text & "%"
            ElseIf INDICE = 2 Then
                DataGridView2.Rows(INDICE).Cells(1).Value = Principale.IVA3.Text & "%"
            ElseIf INDICE = 3 Then
                DataGridView2.Rows(INDICE).Cells(1).Value = Principale.IVA4.Text & "%"
            End If
            DataGridView2.Rows(INDICE).Cells(2).Value = "0,00"
            DataGridView2.Rows(INDICE).Cells(3).Value = "0,00"
        Next
        ' A single row whose two cells start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        'FILL COMBOBOX FORM

        Call riempicomboclienti()

        ' Each DB helper opens and closes the connection itself, so these calls can run in any
        ' order without leaving the connection open on success.
        Call riempicodici()

        Call riempiMisura()

        Call riempiPagamento()

        Call riempiiva()

        Call riempiartiva()

        ' Writes the proposed receipt number into TextBox1.
        Call numerofattura()


        'fine fill 

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Day, month and year are joined with "/" without zero padding, so single-digit days and
        ' months stay one digit.
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year

        ' Runs last so its MaxLength and form title are the final state after loading.
        Call controllomoduloPLUS()

L0:
        ' Normal completion also falls through to L0; Err.Number is 0 then, so this block only
        ' runs after an error.
        If (Err.Number) Then
            ' A helper that failed mid-query may have left the connection open.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Err.Erl is 0 unless the failing statement has a line label, so the logged "Line:"
            ' value is usually 0.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description) & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Returns the row count of Anagrafica. It has no As clause, so the result is typed Object. The
    ''' connection is opened if needed but left open afterwards.
    ''' </summary>
    Function NumeroClienti()
        Dim NUMERO As Integer = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery = "SELECT Count(*) FROM Anagrafica"

        Dim com As New MySqlCommand(strQuery, objConnection)
        Dim dati As MySqlDataReader = com.ExecuteReader


        ' Count(*) always yields exactly one row, so a single Read is enough.
        dati.Read()
        NUMERO = CInt(dati.Item(0))

        dati.Close()

        NumeroClienti = NUMERO

    End Function

    ''' <summary>
    ''' Principale.TextBox7 = "SI" allows 200 characters in TextBox11 and the Plus title; "NO"
    ''' allows 36 and the plain title; any other value changes neither.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            'MODULO PLUS ATTIVO
            TextBox11.MaxLength = 200
            Me.Text = "Emissione Ricevuta Fiscale Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            'MODULO Non ATTIVO
            TextBox11.MaxLength = 36
            Me.Text = "Emissione Ricevuta Fiscale"
        End If

    End Sub

    ''' <summary>
    ''' Has no error handler of its own, so a failure propagates to the caller; from Load it reaches
    ''' Load's L0.
    ''' </summary>
    Private Sub riempiartiva()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strQuery = "SELECT count(*) FROM ARTIVA "
        Dim com As New MySqlCommand(strQuery, objConnection)
        Dim dati As MySqlDataReader = com.ExecuteReader

        dati.Read()
        Dim NRECORDART As Integer = CInt(dati.Item(0))
        dati.Close()

        strQuery = "SELECT ARTIVA FROM ARTIVA "
        Dim com2 As New MySqlCommand(strQuery, objConnection)
        Dim dati2 As MySqlDataReader = com2.ExecuteReader
        Dim ARTIVA As String
        Dim INDICEARTIVA As Integer
        ' Reads exactly as many rows as the preceding count returned and adds each ARTIVA value to
        ' ComboBox6 in query order.
        If NRECORDART > 0 Then
            For INDICEARTIVA = 0 To NRECORDART - 1
                dati2.Read()
                ARTIVA = dati2.Item(0).ToString
                ComboBox6.Items.Add(ARTIVA)
            Next
            dati2.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Proposes max(numero)+1 among this year's RicevuteFiscali rows, or 1 when the year has none.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo L0
        Dim Histori As Object
        Dim numeroultimafattura As Integer
        Dim anno As Integer = Date.Now.Date.Year
        Dim cmd As New MySqlCommand()
        Dim strQuery As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection

        ' The year comes from the local clock and is concatenated straight into the SQL text.
        strQuery = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=" & anno & ""


        Dim com As New MySqlCommand(strQuery, objConnection)

        Dim dati As MySqlDataReader = com.ExecuteReader
        dati.Read()
        Histori = dati.Item(0)
        dati.Close()
        ' The count query runs first because max() over no rows returns NULL, which could not be
        ' assigned to an Integer; a count of 0 gives numeroultimafattura = 0.
        If Histori = 0 Then
            numeroultimafattura = Histori
        Else

            strQuery = "SELECT max(numero) FROM RicevuteFiscali WHERE Anno=" & anno & ""

            Dim com5 As New MySqlCommand(strQuery, objConnection)

            Dim dati5 As MySqlDataReader = com5.ExecuteReader
            dati5.Read()

            numeroultimafattura = dati5.Item(0)

            dati5.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' With max(numero) = 41 for the year, TextBox1 shows "42"; with no rows it shows "1".
        TextBox1.Text = CStr(numeroultimafattura + 1)
L0:
        If (Err.Number) Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description) & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Refills ComboBox5 from scratch with every CodInterno in Materiale; when the table is empty
    ''' the combo stays empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo L0
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery = "SELECT count(*) FROM Materiale"

        Dim com As New MySqlCommand(strQuery, objConnection)
        Dim dati As MySqlDataReader = com.ExecuteReader

        dati.Read()
        Dim NRECORD As Integer = CInt(dati.Item(0))
        dati.Close()
        If NRECORD > 0 Then


            strQuery = "SELECT CodInterno FROM Materiale"

            Dim com2 As New MySqlCommand(strQuery, objConnection)
            Dim dati2 As MySqlDataReader = com2.ExecuteReader
            Dim INDICE3 As Integer
            ' The loop reads exactly NRECORD rows, the value from the count query.
            For INDICE3 = 0 To NRECORD - 1
                dati2.Read()
                Me.ComboBox5.Items.Add(dati2.Item(0))
            Next
            dati2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If (Err.Number) Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description) & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Adds the four rates IVA1 to IVA4 in order. The combo is not cleared first, so calling this
    ''' twice lists each rate twice.
    ''' </summary>
    Private Sub riempiiva()
        Me.ComboBox3.Items.Add(Principale.IVA1.Text)
        Me.ComboBox3.Items.Add(Principale.IVA2.Text)
        Me.ComboBox3.Items.Add(Principale.IVA3.Text)
        Me.ComboBox3.Items.Add(Principale.IVA4.Text)

    End Sub

    ''' <summary>
    ''' Refills ComboBox1 with one display entry per Anagrafica row, sorted by RagioneSociale,
    ''' Cognome, Nome, and rebuilds CLIENTE so each entry's index gives its ID.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo L0
        Me.ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery = "SELECT count(*) FROM Anagrafica"

        Dim com As New MySqlCommand(strQuery, objConnection)
        Dim dati As MySqlDataReader = com.ExecuteReader

        dati.Read()
        Dim NRECORD As Integer = CInt(dati.Item(0))
        dati.Close()
        If NRECORD > 0 Then


            strQuery = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"

            Dim com2 As New MySqlCommand(strQuery, objConnection)
            Dim dati2 As MySqlDataReader = com2.ExecuteReader
            Dim INDICE3 As Integer
            ' Sizes the array to NRECORD+1 elements; only indexes 0 to NRECORD-1 are filled, so
            ' the last element stays 0.
            ReDim CLIENTE(NRECORD)
            For INDICE3 = 0 To NRECORD - 1
                dati2.Read()
                ' With a non-empty RagioneSociale the entry reads "RagioneSociale (Cognome Nome)";
                ' otherwise it is just Cognome and Nome joined by a space.
                If dati2.Item(1).ToString <> "" Then
                    ComboBox1.Items.Add(dati2.Item(1) & " (" & dati2.Item(2) & " " & dati2.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(dati2.Item(2) & " " & dati2.Item(3))
                End If
                ' Stored at the same index as the combo item just added, so ComboBox1's
                ' SelectedIndex can be used directly to read CLIENTE.
                CLIENTE(INDICE3) = dati2.Item(0)
            Next
            dati2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If (Err.Number) Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description) & vbCrLf)
        End If

    End Sub

End Class
