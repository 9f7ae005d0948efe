' Sets up the edit form for a fiscal receipt when it loads. It seeds the VAT-breakdown and totals
' grids with zero amounts, then fills the combo boxes from MySQL tables (clients, material codes,
' VAT articles, receipt years) and fills the VAT rate combo from the four rates on Principale.
' Every database filler shares objConnection: it opens it only when the state is 0 (Closed) and
' closes it when the state is 1 (Open). Each filler counts the rows first and then reads exactly
' that many rows. Errors are caught with On Error GoTo, shown in a message box and appended to
' Error.log in the startup folder.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Runs once when the form loads: it seeds the grids, runs each filler in turn, writes the
    ''' default amounts and quantity, and then applies the title and length limit from
    ''' controllomoduloPLUS.
    ''' </summary>
    Private Sub zModRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        ' Adds four rows, one for each VAT rate, in the same order as IVA1 to IVA4.
        DataGridView2.Rows.Add(4)
        For p As Integer = 0 To 3
            ' Amounts use a comma as the decimal separator, so every grid and text default here is
            ' the text "0,00".
            DataGridView2.Rows(p).Cells(0).Value = "0,00"
            ' Column 1 shows the rate as a label, so an IVA1 text of "22" gives "22%".
            If p = 0 Then DataGridView2.Rows(p).Cells(1).Value = Principale.IVA1.Text & "%"
            If p = 1 Then DataGridView2.Rows(p).Cells(1).Value = Principale.IVA2.Text & "%"
            If p = 2 Then DataGridView2.Rows(p).Cells(1).Value = Principale.IVA3.Text & "%"
            If p = 3 Then DataGridView2.Rows(p).Cells(1).Value = Principale.IVA4.Text & "%"
            DataGridView2.Rows(p).Cells(2).Value = "0,00"
            DataGridView2.Rows(p).Cells(3).Value = "0,00"
        Next


        ' A single row that holds two zero totals.
        DataGridView3.Rows.Add(1)

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"

        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        controllomoduloPLUS()

' Both success and failure reach this label; only a nonzero Err.Number makes it report. The log
' line has the form day/month/year Ora:hour:minute followed by the number, Erl, form name and
' description.
L0:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub


    ''' <summary>
    ''' Returns the number of rows in Anagrafica. It opens the connection if it is closed but does
    ''' not close it, so the connection stays open after it returns. With no declared return type,
    ''' the result is returned as Object.
    ''' </summary>
    Function NumeroClienti()
        Dim numero As Integer = 0
        If objConnection.State = 0 Then objConnection.Open()
        Dim query As String = "SELECT Count(*) FROM Anagrafica"
        Dim objSqlCommand As New MySqlCommand(query, objConnection)
        Dim ObjSqlDataReader As MySqlDataReader = objSqlCommand.ExecuteReader()
        ObjSqlDataReader.Read()
        numero = ObjSqlDataReader(0)
        ObjSqlDataReader.Close()
        Return numero
    End Function
    ''' <summary>
    ''' Uses Principale.TextBox7 as a flag. "SI" allows 200 characters in TextBox11 and the Plus
    ''' title, and "NO" allows 36. Any other value leaves both the title and the limit unchanged.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Text = "Modifica Ricevuta Fiscale Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Text = "Modifica Ricevuta Fiscale"
        End If

    End Sub
    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 as text. The combo is not cleared first, so each call
    ''' appends to what is already there.
    ''' </summary>
    Private Sub riempiartiva()
        Dim query As String
        Dim artivadefault As String
        If objConnection.State = 0 Then objConnection.Open()
        query = "SELECT count(*) FROM ARTIVA "
        Dim objSqlcommand2 As New MySqlCommand(query, objConnection)
        Dim ObjSqlDataReader2 As MySqlDataReader = objSqlcommand2.ExecuteReader()
        ObjSqlDataReader2.Read()
        Dim ncontoiva As Integer = ObjSqlDataReader2(0)
        ObjSqlDataReader2.Close()
        query = "SELECT ARTIVA FROM ARTIVA "
        Dim objSqlcommand As New MySqlCommand(query, objConnection)
        Dim ObjSqlDataReader As MySqlDataReader = objSqlcommand.ExecuteReader()
        ' The loop reads the exact row count taken by the first query.
        If ncontoiva > 0 Then

            For w As Integer = 0 To ncontoiva - 1
                Dim artivadefaultc As Object
                ObjSqlDataReader.Read()
                artivadefaultc = ObjSqlDataReader(0)
                artivadefault = artivadefaultc.ToString
                ComboBox6.Items.Add(artivadefault)

            Next
            ObjSqlDataReader.Close()
        End If
        If objConnection.State = 1 Then objConnection.Close()
    End Sub
    Private Sub riempicombofatture()
        riempianni()

    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno from RicevuteFiscali. When there are none, it shows
    ''' a notice and disables the combo so nothing can be picked.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo L0
        Dim objSqlCommand As New MySqlCommand
        If objConnection.State = 0 Then objConnection.Open()

        ''anno
        objSqlCommand.Connection = objConnection
        Dim query As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) as T1"

        Dim objSqlCommand2 As New MySqlCommand(query, objConnection)
        Dim ObjSqlDataReader2 As MySqlDataReader = objSqlCommand2.ExecuteReader()
        ObjSqlDataReader2.Read()
        Dim ncontoanniric As Integer = ObjSqlDataReader2(0)
        ObjSqlDataReader2.Close()
        ' The combo is cleared before the check, so even the empty case starts from an empty list.
        ComboBox1.Items.Clear()
        If ncontoanniric <> 0 Then
            query = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) as T1"
            Dim objSqlCommand3 As New MySqlCommand(query, objConnection)
            Dim ObjSqlDataReader As MySqlDataReader = objSqlCommand3.ExecuteReader()
            For b As Integer = 0 To ncontoanniric - 1
                ObjSqlDataReader.Read()
                ComboBox1.Items.Add(ObjSqlDataReader(0))
            Next b
            ObjSqlDataReader.Close()

            ' The placeholder is only text and is not a list item, so no year counts as selected
            ' until the user picks one.
            ComboBox1.Text = "Selezionare un Anno."

            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ric. fisc. emessa"
            ComboBox1.Enabled = False

        End If
        If objConnection.State = 1 Then objConnection.Close()

L0:     If Err.Number <> 0 Then
            ' The handler closes the connection again, because the error may have happened while
            ' it was still open.
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox5 with each CodInterno from Materiale, clearing it first. An empty table
    ''' leaves the combo empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo L0
        ComboBox5.Items.Clear()
        If objConnection.State = 0 Then objConnection.Open()
        Dim query As String = "SELECT count(*) FROM Materiale"
        Dim objSqlCommand As New MySqlCommand(query, objConnection)
        Dim ObjSqlDataReader As MySqlDataReader = objSqlCommand.ExecuteReader()
        ObjSqlDataReader.Read()
        Dim ncontocodiciinterni As Integer = ObjSqlDataReader(0)
        ObjSqlDataReader.Close()
        If ncontocodiciinterni > 0 Then
            query = "SELECT CodInterno FROM Materiale"
            Dim objSqlCommand2 As New MySqlCommand(query, objConnection)
            Dim ObjSqlDataReader2 As MySqlDataReader = objSqlCommand2.ExecuteReader()
            For c As Integer = 0 To ncontocodiciinterni - 1
                ObjSqlDataReader2.Read()
                ComboBox5.Items.Add(ObjSqlDataReader2(0))
            Next
            ObjSqlDataReader2.Close()
        Else

        End If
        If objConnection.State = 1 Then objConnection.Close()


L0:     If Err.Number <> 0 Then
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Puts the four rates into ComboBox3, with index 0 to 3 matching IVA1 to IVA4, and also copies
    ''' them into FIVA1 to FIVA4.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4

    End Sub
    ''' <summary>
    ''' Fills ComboBox8 with one display name per Anagrafica row, sorted by RagioneSociale, Cognome
    ''' and Nome. It stores the matching ID in CLIENTE at the same index, so a selected combo index
    ''' maps straight to a client ID.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo L0
        ComboBox8.Items.Clear()
        If objConnection.State = 0 Then objConnection.Open()
        Dim query As String = "SELECT count(*) FROM Anagrafica"
        Dim objSqlCommand As New MySqlCommand(query, objConnection)
        Dim ObjSqlDataReader As MySqlDataReader = objSqlCommand.ExecuteReader()
        ObjSqlDataReader.Read()
        Dim ncontoclienti As Integer = ObjSqlDataReader(0)
        ObjSqlDataReader.Close()
        If ncontoclienti > 0 Then
            query = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objSqlCommand2 As New MySqlCommand(query, objConnection)
            Dim ObjSqlDataReader2 As MySqlDataReader = objSqlCommand2.ExecuteReader()
            ' ReDim with the count as the upper bound gives count+1 slots (0..n), and only 0..n-1
            ' are filled by the loop.
            ReDim CLIENTE(ncontoclienti)
            For c As Integer = 0 To ncontoclienti - 1
                ObjSqlDataReader2.Read()
                ' With RagioneSociale "Rossi Srl", Cognome "Bianchi" and Nome "Mario", the combo
                ' shows "Rossi Srl (Bianchi Mario)". Both fields must be non-empty to use this
                ' form.
                If ObjSqlDataReader2(1).ToString <> "" And ObjSqlDataReader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(ObjSqlDataReader2(1).ToString & " (" & ObjSqlDataReader2(2).ToString & " " & ObjSqlDataReader2(3).ToString & ")")
                Else
                    ' With no RagioneSociale but Cognome "Bianchi", it shows "Bianchi Mario".
                    ' Otherwise only RagioneSociale is shown, which is an empty entry when both
                    ' fields are blank.
                    If ObjSqlDataReader2(1).ToString = "" And ObjSqlDataReader2(2).ToString <> "" Then
                        ComboBox8.Items.Add(ObjSqlDataReader2(2).ToString & " " & ObjSqlDataReader2(3).ToString)
                    Else
                        ComboBox8.Items.Add(ObjSqlDataReader2(1).ToString)
                    End If
                End If

                ' Entries are added one per row even when the name is empty, which keeps
                ' CLIENTE(c) aligned with combo item c.
                CLIENTE(c) = ObjSqlDataReader2(0)
            Next
            ObjSqlDataReader2.Close()
        End If
        If objConnection.State = 1 Then objConnection.Close()
L0:     If Err.Number <> 0 Then
            If objConnection.State = 1 Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub


End Class
