Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class zLettere

    ''' <summary>
    ''' Both connection strings are built from Principale's text boxes when this form instance is
    ''' created, so later changes there reach only new instances.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                        "Data Source=" & Standard.Principale.TextBox5.Text & _
                                                        ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text _
                                            & ";Database=" & Principale.TextBoxiDatabase.Text _
                                            & ";User=" & Principale.TextBoxiUser.Text _
                                            & ";Password=" & Principale.TextBoxiPassword.Text _
                                            & ";Connect Timeout=30;")

    Private NumeroRighe As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC As Integer = 0
    Private ENDC As Integer = 0
    Private NumPagine As Integer
    Private RIGHEfatte As Integer = 0
    Private RigaI As Integer = 0
    Private Immediata As Integer = 0
    ''' <summary>
    ''' Lines per printed page, used to work out NumPagine.
    ''' </summary>
    Private RigheAssegnatePerPagina As Integer = 28
    Private IDCliente As Integer

    Public Sub New()
        InitializeComponent()
        ' The PrintPage handler is attached here, not with Handles, so it runs once per page;
        ' adding a Handles clause as well would make every page draw twice.
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PreparaRighe()
        antemprimastampa()
    End Sub

    ''' <summary>
    ''' Wraps the letter body into lines of at most lunghezza characters, one per DataGridView3 row:
    ''' column 0 holds the row index and column 1 the text. A CR LF pair closes a paragraph and
    ''' forces a new row.
    ''' </summary>
    Private Sub PreparaRighe()


        Dim lstring As String
        Dim lstring1 As String
        Dim lstring2 As String
        Dim lstring3 As String
        Dim carattere As String
        Dim lstring4 As String


        lstring = ""
        lstring1 = ""
        lstring2 = ""
        lstring3 = ""
        carattere = ""


        Dim lunghezza As Integer = 110
        Dim FineParagrafo As Integer = 0
        Dim taglio As Integer = 0


        DataGridView3.Rows.Clear()

        lstring = TextBox3.Text

        Dim a = 0
        For a = 0 To lstring.Length - 1

            ' This inner loop also advances a, and the For loop advances it once more, which steps
            ' past the space that ends each word.
            Do While Not (lstring.Substring(a, 1) = " ")
                If Asc(lstring.Substring(a, 1).ToString) = 13 AndAlso Asc(lstring.Substring(a + 1, 1).ToString) = 10 Then
                    ' Moves a onto the LF so the next For step starts after the line break.
                    a = a + 1
                    FineParagrafo = 1
                    GoTo fermo
                ElseIf (a + 1) > (lstring.Length - 1) Then
                    carattere = lstring.Substring(a, 1)
                    lstring3 = lstring3 & carattere
                    GoTo fermo
                ElseIf lstring3.Length > lunghezza Then
                    GoTo fermo
                Else
                    carattere = lstring.Substring(a, 1)
                    lstring3 = lstring3 & carattere
                    a = a + 1
                End If
            Loop


fermo:
            If FineParagrafo = 1 Then
                lstring1 = lstring1 & lstring3
            Else
                lstring2 = lstring1 & lstring3 & " "
            End If

            If (a + 1) > lstring.Length - 1 Then
                lstring1 = lstring2.TrimEnd(" ")
            End If

            ' A single word longer than the line is cut so the row is filled to exactly lunghezza.
            ' For example, with 40 characters already on the line and a 111-character word, taglio
            ' is 70, the row gets 110 characters and the last 41 carry forward.
            If lstring3.Length > lunghezza Then
                taglio = lunghezza - lstring1.Length
                lstring1 = lstring1 & lstring3.Substring(0, taglio)
                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(0).Value = DataGridView3.Rows.Count - 1
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(1).Value = lstring1
                lstring3 = lstring3.Substring(0 + taglio, lstring3.Length - taglio)
                lstring2 = lstring3
            End If


            ' A row is written when the line would overflow, a paragraph ends, or the text runs
            ' out. The word that caused an overflow starts the next line.
            If lstring2.Length > lunghezza Or FineParagrafo = 1 Or (a + 1) > lstring.Length - 1 Then
                DataGridView3.Rows.Add(1)
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(0).Value = DataGridView3.Rows.Count - 1
                DataGridView3.Rows(DataGridView3.Rows.Count - 1).Cells(1).Value = lstring1

                If FineParagrafo = 0 Then
                    lstring1 = lstring3 & " "
                    lstring2 = lstring1
                Else
                    lstring1 = ""
                    lstring2 = lstring1
                    FineParagrafo = 0
                End If
                lstring3 = ""
            Else
                lstring1 = lstring2
                lstring3 = ""
            End If

        Next a


    End Sub

    Private Sub Lettere_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = zSchedaCliente.TextBox35.Text
        ' The implicit conversion requires zSchedaCliente.TextBox35 to hold a whole number; empty
        ' or non-numeric text throws here.
        IDCliente = TextBox1.Text
    End Sub

    Private Sub antemprimastampa()
        ' Counters are zeroed on every print so values from an earlier preview do not carry over.
        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0

        If DataGridView3.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView3.Rows.Count
            ' Takes the ceiling of rows/28 without adding a page on exact multiples: 28 rows give
            ' Int(1.99) = 1 page, 29 give Int(2.0257) = 2, and 56 give 2.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
        End If

        ' A fresh dialog is made on each call, replacing the one built in the designer.
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1

        ' A blank printer name leaves the system default printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The company heading check runs before the recipient is loaded.
    ''' </summary>
    Private Sub Lettere_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        controlloDS()
        RiempiDestinatario()
    End Sub

    Private Sub RiempiDestinatario()

        Dim sqlCommandX As MySqlCommand
        Dim sqlDataReaderX As MySqlDataReader
        Dim sSQL As Object
        Dim myTestoIntestazione As String
        Dim SeRecordEsiste As Integer = 0

        '----Connessione al database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Counting first lets a deleted customer produce a message instead of a read on an empty
        ' result.
        sSQL = "Select count(*) FROM Anagrafica Where ID=@ID"
        sqlCommandX = New MySqlCommand(sSQL, objConnection)
        sqlCommandX.Parameters.AddWithValue("@ID", IDCliente)
        sqlDataReaderX = sqlCommandX.ExecuteReader()
        sqlDataReaderX.Read()
        SeRecordEsiste = CType(sqlDataReaderX(0), Integer)
        sqlDataReaderX.Close()


        If SeRecordEsiste > 0 Then
            sSQL = "Select RagioneSociale,Cognome,Nome,DomVia,DomN,DomCAP,DomCitta,DomProvincia FROM Anagrafica Where ID=@ID"
            '----eseguo query
            Dim sqlCommand As New MySqlCommand(sSQL, objConnection)
            sqlCommand.Parameters.AddWithValue("@ID", IDCliente)
            Dim sqlDataReader As MySqlDataReader = sqlCommand.ExecuteReader()
            sqlDataReader.Read()

            myTestoIntestazione = sqlDataReader(0).ToString

            ' When RagioneSociale is blank, the first line holds only surname and name, with no
            ' leading space.
            If myTestoIntestazione.TrimEnd(" ") <> "" Then
                TextBox4.Text = sqlDataReader(0).ToString & " " & sqlDataReader(1).ToString & " " & sqlDataReader(2).ToString & vbCrLf
                TextBox4.Text = TextBox4.Text & "Via " & sqlDataReader(3).ToString & " N°" & sqlDataReader(4).ToString & " CAP " & sqlDataReader(5).ToString & vbCrLf
                TextBox4.Text = TextBox4.Text & sqlDataReader(6).ToString & " (" & sqlDataReader(7).ToString & ")"
            Else
                TextBox4.Text = sqlDataReader(1).ToString & " " & sqlDataReader(2).ToString & vbCrLf
                TextBox4.Text = TextBox4.Text & "Via " & sqlDataReader(3).ToString & " N°" & sqlDataReader(4).ToString & " CAP " & sqlDataReader(5).ToString & vbCrLf
                TextBox4.Text = TextBox4.Text & sqlDataReader(6).ToString & " (" & sqlDataReader(7).ToString & ")"
            End If
        Else
            MsgBox("I dati del cliente sono stati rimossi dal Database!!!", MsgBoxStyle.Critical)
            TextBox2.Text = " " & vbCr _
            & " " & vbCr _
            & " " & vbCr
        End If

        ' The connection is closed after each use, and each method opens it only if it is closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub controlloDS()

        Dim sqlDR As MySqlDataReader
        Dim sSQL As Object
        Dim ControlloDatoseSenoCustodia As Object

        Try
            Dim sqlC As New MySqlCommand

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            sqlC.Connection = objConnection

            sSQL = "SELECT count(*) FROM DatiFatture"
            Dim sqlCommandX As New MySqlCommand(sSQL, objConnection)
            Dim sqlDataReaderX As MySqlDataReader = sqlCommandX.ExecuteReader
            sqlDataReaderX.Read()
            ControlloDatoseSenoCustodia = CType(sqlDataReaderX(0), Object)
            sqlDataReaderX.Close()

            ' With no rows in DatiFatture, the user may open DatiFatt as an MDI child of
            ' Principale. Either way this form closes.
            If ControlloDatoseSenoCustodia = 0 Then
                If MsgBox("ATTENZIONE!!!" & vbCr _
                            & "Prima di poter stampare una lettera è necessario" & vbCr _
                            & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr _
                            & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    DatiFatt.MdiParent = Principale
                    DatiFatt.Show()
                    Me.Close()
                Else
                    Me.Close()
                End If
            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If Err.Number <> 0 Then
                Dim mString() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
                MsgBox(String.Concat(mString))
                Dim fullPath As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(fullPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch
            '----------GESTIONE ERRORI
            If Err.Number <> 0 Then
                ' Any failure is shown to the user and appended as one line to Error.log in the
                ' application folder.
                Dim mString() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
                MsgBox(String.Concat(mString))
                Dim fullPath As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(fullPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

End Class
