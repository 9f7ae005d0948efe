' Records sales and related operations in an OleDb database through the form's shared
' objConnection. SalvaVendita writes one StoricoListaVendite row per grid line under a new list ID
' held in the form field NewIDL. SalvaOperazione then looks that list up by receipt number and
' date, overwriting NewIDL, and logs an operation in SistemaTSGestione. For operation "R" it also
' stores a refund row linked to the first earlier document found by PresenzaFattura,
' PresenzaRicevuta or PresenzaScontrino, which expect the connection already open. Other helpers
' check a 16-character code's check letter, RSA-encrypt a PIN with a certificate's public key, and
' prepare or remove files under the startup folder.
Imports System.IO
Imports System
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.Text
Imports System.Security.Cryptography.X509Certificates


Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

    'DIchiarazione Variabili Globali del form (Incluse variabili provenienti dall'angolo)

    Public Function controlloCODFISC(ByVal stringa As String)
        ' Computes a check letter from the first 15 characters of stringa and returns True only
        ' when the character at index 15 equals it. The result is a boxed Boolean because no
        ' return type is declared. stringa must hold at least 16 characters or indexing throws.
        ' Characters other than digits and uppercase A-Z, lowercase letters included, add nothing
        ' to either sum.
        Dim validazione As Integer
        Dim spari As Integer
        Dim dispari As Integer
        Dim somma As Integer
        dispari = 0
        spari = 0
        somma = 0
        validazione = 0
        Dim i As Integer
        i = 1
        ' Characters at zero-based odd indexes 1, 3, ..., 13 (seven of them) add a plain value: a
        ' digit adds its own value and letters run A=0 through Z=25, so "B" and "1" both add 1.
        For i = 1 To 13 Step +2

            Select Case stringa(i)
                Case "0"
                    dispari = dispari + 0

                Case "1"
                    dispari = dispari + 1

                Case "2"
                    dispari = dispari + 2

                Case "3"
                    dispari = dispari + 3

                Case "4"
                    dispari = dispari + 4

                Case "5"
                    dispari = dispari + 5

                Case "6"
                    dispari = dispari + 6

                Case "7"
                    dispari = dispari + 7

                Case "8"
                    dispari = dispari + 8

                Case "9"
                    dispari = dispari + 9

                Case "A"
                    dispari = dispari + 0

                Case "B"
                    dispari = dispari + 1

                Case "C"
                    dispari = dispari + 2

                Case "D"
                    dispari = dispari + 3

                Case "E"
                    dispari = dispari + 4

                Case "F"
                    dispari = dispari + 5

                Case "G"
                    dispari = dispari + 6

                Case "H"
                    dispari = dispari + 7

                Case "I"
                    dispari = dispari + 8

                Case "J"
                    dispari = dispari + 9

                Case "K"
                    dispari = dispari + 10

                Case "L"
                    dispari = dispari + 11

                Case "M"
                    dispari = dispari + 12

                Case "N"
                    dispari = dispari + 13

                Case "O"
                    dispari = dispari + 14

                Case "P"
                    dispari = dispari + 15

                Case "Q"
                    dispari = dispari + 16

                Case "R"
                    dispari = dispari + 17

                Case "S"
                    dispari = dispari + 18

                Case "T"
                    dispari = dispari + 19

                Case "U"
                    dispari = dispari + 20

                Case "V"
                    dispari = dispari + 21

                Case "W"
                    dispari = dispari + 22

                Case "X"
                    dispari = dispari + 23

                Case "Y"
                    dispari = dispari + 24

                Case "Z"
                    dispari = dispari + 25

            End Select


        Next

        Dim g As Integer
        g = 0
        ' Characters at zero-based even indexes 0, 2, ..., 14 (eight of them) use a non-sequential
        ' table. In it a digit and the letter at the same offset share a value: "0" and "A" both
        ' add 1, and "5" and "F" both add 13.
        For g = 0 To 14 Step +2

            Select Case stringa(g)
                Case "0"
                    spari = spari + 1

                Case "1"
                    spari = spari + 0

                Case "2"
                    spari = spari + 5

                Case "3"
                    spari = spari + 7

                Case "4"
                    spari = spari + 9

                Case "5"
                    spari = spari + 13

                Case "6"
                    spari = spari + 15

                Case "7"
                    spari = spari + 17

                Case "8"
                    spari = spari + 19

                Case "9"
                    spari = spari + 21

                Case "A"
                    spari = spari + 1

                Case "B"
                    spari = spari + 0

                Case "C"
                    spari = spari + 5

                Case "D"
                    spari = spari + 7

                Case "E"
                    spari = spari + 9

                Case "F"
                    spari = spari + 13

                Case "G"
                    spari = spari + 15

                Case "H"
                    spari = spari + 17

                Case "I"
                    spari = spari + 19

                Case "J"
                    spari = spari + 21

                Case "K"
                    spari = spari + 2

                Case "L"
                    spari = spari + 4

                Case "M"
                    spari = spari + 18

                Case "N"
                    spari = spari + 20

                Case "O"
                    spari = spari + 11

                Case "P"
                    spari = spari + 3

                Case "Q"
                    spari = spari + 6

                Case "R"
                    spari = spari + 8


                Case "S"
                    spari = spari + 12

                Case "T"
                    spari = spari + 14

                Case "U"
                    spari = spari + 16

                Case "V"
                    spari = spari + 10


                Case "W"
                    spari = spari + 22

                Case "X"
                    spari = spari + 25

                Case "Y"
                    spari = spari + 24

                Case "Z"
                    spari = spari + 23


            End Select


        Next
        ' Worked example: fifteen "A"s give dispari 7×0=0 and spari 8×1=8. somma is then 8, the
        ' remainder is 8 and the expected letter is "I", so "AAAAAAAAAAAAAAAI" returns True.
        somma = dispari + spari
        Dim resto As Integer
        ' DivRem stores somma mod 26 in resto. somma is never negative, so resto is 0 to 25 and
        ' maps in order to the letters A through Z checked below.
        Math.DivRem(somma, 26, resto)
        Select Case resto


            Case 0
                If (stringa(15) = "A") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If

                Exit Select
            Case 1
                If (stringa(15) = "B") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 2
                If (stringa(15) = "C") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 3
                If (stringa(15) = "D") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 4
                If (stringa(15) = "E") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 5
                If (stringa(15) = "F") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 6
                If (stringa(15) = "G") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 7
                If (stringa(15) = "H") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 8
                If (stringa(15) = "I") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 9
                If (stringa(15) = "J") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 10
                If (stringa(15) = "K") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 11
                If (stringa(15) = "L") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 12
                If (stringa(15) = "M") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 13
                If (stringa(15) = "N") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 14
                If (stringa(15) = "O") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False

                End If
                Exit Select
            Case 15
                If (stringa(15) = "P") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 16
                If (stringa(15) = "Q") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 17
                If (stringa(15) = "R") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 18
                If (stringa(15) = "S") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 19
                If (stringa(15) = "T") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 20
                If (stringa(15) = "U") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 21
                If (stringa(15) = "V") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 22
                If (stringa(15) = "W") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 23
                If (stringa(15) = "X") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 24
                If (stringa(15) = "Y") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select
            Case 25
                If (stringa(15) = "Z") Then
                    controlloCODFISC = True
                Else
                    controlloCODFISC = False
                End If
                Exit Select

            ' Not reachable with a non-negative sum; if reached it yields False.
            Case Else
                controlloCODFISC = False
        End Select


    End Function
    ''' <summary>
    ''' Enter (character code 13) in TextBox20, the field the save routines match against
    ''' Anagrafica.CodiceFiscale, triggers InserisciTesseraSanitaria; other keys pass through
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Call InserisciTesseraSanitaria()
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub
    ''' <summary>
    ''' Stores the current sale as one StoricoListaVendite row per DataGridView2 line. All rows
    ''' share list ID NewIDL and receipt number TextBox23, and link to the customer whose code is in
    ''' TextBox20 (0 when none). The connection is opened only if closed and is closed at the end,
    ''' so the method works either way.
    ''' </summary>
    Private Sub SalvaVendita()

        Dim CommandXX As OleDbCommand
        'Dichiarazione variabili
        Dim sqlStr As String = ""
        Dim ReCodMerce As String = ""
        Dim ReaderXX As OleDbDataReader
        Dim ReaderYY As OleDbDataReader
        Dim CommandYY As OleDbCommand
        Dim ReIVA As String = ""
        Dim OdID As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count comes first so that a missing customer does not make the reader throw. When
        ' several rows share the code, the ID of the first row read is used.
        sqlStr = "SELECT count(*) FROM Anagrafica WHERE CodiceFiscale='" & Me.TextBox20.Text.Replace("'", "''") & "'"

        CommandXX = New OleDbCommand(sqlStr, objConnection)
        ReaderXX = CommandXX.ExecuteReader()
        ReaderXX.Read()
        Dim nRecord As Object
        nRecord = ReaderXX(0)
        ReaderXX.Close()
        If (nRecord > 0) Then
            sqlStr = "SELECT ID FROM Anagrafica WHERE CodiceFiscale='" & Me.TextBox20.Text.Replace("'", "''") & "'"
            Dim CommandYYYY As New OleDbCommand(sqlStr, objConnection)
            Dim ReaderStock As OleDbDataReader
            ReaderStock = CommandYYYY.ExecuteReader()
            ReaderStock.Read()
            OdID = ReaderStock(0)
            ReaderStock.Close()
        Else
            ' A sale with no registered customer is stored with IDCliente 0.
            OdID = 0
        End If

        'Aggiornamento della variabile IDL che richiama la numerazione della lista della vendita
        sqlStr = "SELECT count(*) FROM StoricoListaVendite"
        CommandYY = New OleDbCommand(sqlStr, objConnection)
        ReaderYY = CommandYY.ExecuteReader()
        ReaderYY.Read()
        Dim nREcord1 As Object
        nREcord1 = ReaderYY(0)
        ReaderYY.Close()
        ' The new list takes the highest IDLista plus one, e.g. max 41 gives 42. On an empty table
        ' this step is skipped and NewIDL keeps the value it already held.
        If (nREcord1 > 0) Then
            sqlStr = "SELECT max(IDLista) FROM StoricoListaVendite"
            Dim CommandY As New OleDbCommand(sqlStr, objConnection)
            Dim ReaderY As OleDbDataReader
            ReaderY = CommandY.ExecuteReader()
            ReaderY.Read()
            NewIDL = ReaderY(0) + 1
            ReaderY.Close()

        End If

        'Costruzione Query Lista della Vendita
        Dim wx As Integer = 0
        ' Each grid row becomes its own INSERT with no transaction around the loop, so rows
        ' written before a failing row stay stored.
        For wx = 0 To DataGridView2.Rows.Count - 1
            ' Each row's goods code is in grid column 5. This is a string comparison, not a numeric
            ' one: an empty cell or "0" is not greater than "0" and takes the refund branch.
            If (CStr(DataGridView2.Item(5, wx).Value) > "0") Then
                sqlStr = "SELECT CodInterno,IVAconsigliata FROM Materiale WHERE Merce=?"
                Dim ComandoXX As New OleDbCommand(sqlStr, objConnection)
                ' OleDb binds "?" placeholders by position, not by name.
                ComandoXX.Parameters.AddWithValue("?", CStr(DataGridView2.Item(5, wx).Value))
                Dim ReaderMERCE As OleDbDataReader
                ReaderMERCE = ComandoXX.ExecuteReader()
                ' With no matching Materiale row, Read returns False and reading a column throws.
                ' The reader and the shared connection are closed before rethrowing so neither is
                ' left open.
                Try
                    ReaderMERCE.Read()
                    ReCodMerce = ReaderMERCE(0)
                    ReIVA = ReaderMERCE(1)
                Catch
                    ReaderMERCE.Close()
                    objConnection.Close()
                    Throw
                End Try
                ReaderMERCE.Close()
            Else
                ReCodMerce = "00000" ' Non determinato rimborso verra gestito a parte quindi
                ' Lines without a goods code are stored with internal code "00000" and VAT "0".
                ReIVA = "0"
            End If
            ' Grid columns used: 1 description, 2 quantity, 3 unit price, 4 expense type, 5 goods
            ' code. Text values are spliced in with single quotes doubled, while the goods code
            ' and quantity travel as parameters.
            sqlStr = "INSERT INTO StoricoListaVendite (IDLista,IDMerce,Descrizione,"
            sqlStr = sqlStr & "Qta,PrezzoUnitario,CodiceInterno,"
            sqlStr = sqlStr & "CH,IVA,DataLista,ModPag,"
            sqlStr = sqlStr & "NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES "

            sqlStr = sqlStr & "(" & NewIDL & ","
            sqlStr = sqlStr & "?" & ",'"
            sqlStr = sqlStr & DataGridView2.Item(1, wx).Value.ToString().Replace("'", "''") & "',"
            sqlStr = sqlStr & "?" & ",'" & Replace(CStr(DataGridView2.Item(3, wx).Value), "'", "''") & "','" & ReCodMerce.Replace("'", "''") & "',"

            sqlStr = sqlStr & "'" & "S" & "','" & ReIVA & "','"
            ' DataLista is the first 10 characters of the picker date as rendered in the current
            ' culture, so its format follows the machine's short-date setting. ModPag is always
            ' "Contanti" and CH always "S".
            sqlStr = sqlStr & Me.DateTimePicker1.Value.Date.ToString.Substring(0, 10) & "','" & "Contanti" & "',"
            sqlStr = sqlStr & "'" & Me.TextBox23.Text.Replace("'", "''") & "'," & OdID & ",'" & Me.TextBox20.Text.Replace("'", "''") & "','" & Replace(CStr(DataGridView2.Item(4, wx).Value), "'", "''") & "','" & TextBox21.Text.Replace("'", "''") & "')"
            CommandXX = New OleDbCommand(sqlStr, objConnection)
            ' Parameters must be added in placeholder order: IDMerce first, then Qta.
            CommandXX.Parameters.AddWithValue("?", CStr(DataGridView2.Item(5, wx).Value))
            CommandXX.Parameters.AddWithValue("?", DataGridView2.Item(2, wx).Value)
            Dim adapter As OleDbDataAdapter
            adapter = CommandXX.ExecuteScalar()
        Next
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close() 'chiusura connessione
        End If
    End Sub

    ''' <summary>
    ''' Logs one operation for the receipt in SistemaTSGestione and, when Operazione is "R", a
    ''' refund row in SistemaTSRimborso. EsitoID is concatenated into the SQL text as is, so it must
    ''' render as a valid SQL literal such as a number.
    ''' </summary>
    Private Sub SalvaOperazione(ByVal EsitoID As Object)
        Dim CommandZ As OleDbCommand
        Dim CommandZZ As OleDbCommand
        Dim RetValue As Integer = 0
        Dim rvFatt, rvRF, rvScont As Integer
        Dim sqlStr As String = ""
        Dim adapter As OleDbDataAdapter
        Dim result As OleDbDataAdapter
        Dim NumScontrino As String
        Dim PagAnticipato As String
        Dim PagamentoAnticipato As String

        ' TextBox11 is the refunded document number. Quotes are doubled here because the three
        ' Presenza lookups splice this value directly into their SQL.
        NumScontrino = Me.TextBox11.Text.Replace("'", "''")
        PagamentoAnticipato = "NO"
        If CheckBox1.Checked Then
            PagamentoAnticipato = "SI"
        End If

        'VERIFICA NUMERO DELLO SCONTRINO DI VENDITA (Che è già stato registrato)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlStrZZ, strDataString As String
        Dim ReaderYY As OleDbDataReader
        Dim CommandYY As OleDbCommand


        Try
            ' Builds month/day/year for the Access #...# literal, so day 5 of month 3 gives "3/5/"
            ' plus the year, whatever the machine culture.
            strDataString = Me.DateTimePicker1.Value.Month & "/" & Me.DateTimePicker1.Value.Day & "/" & Me.DateTimePicker1.Value.Year

            ' Finds the list saved for receipt TextBox23 on the picker date. A sale stores one row
            ' per line, so when several rows match, the IDLista of the first row read is used.
            sqlStrZZ = ("SELECT IDLista FROM StoricoListaVendite WHERE NumScontrino='" & Me.TextBox23.Text.Replace("'", "''") & "' AND DataLista=#" & strDataString & "# ")
            CommandYY = New OleDbCommand(sqlStrZZ, objConnection)
            ReaderYY = CommandYY.ExecuteReader()
            ReaderYY.Read()
            NewIDL = ReaderYY(0)
            ReaderYY.Close()
        Catch ex As Exception
            If ReaderYY IsNot Nothing Then
                ReaderYY.Close()
            End If
            NewIDL = 0
        End Try
        sqlStr = "INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento)"
        sqlStr = sqlStr & " VALUES "
        Dim sqlStr1 As Object
        sqlStr1 = sqlStr
        ' These dates are the first 10 characters of the full date-time text in the current
        ' culture, unlike the culture-independent literal used in the lookup above.
        sqlStr = "('" & Me.Operazione & "','" & Me.DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & Me.TextBox20.Text.Replace("'", "''") & "','" & "Scontrino" & "'," & NewIDL & ",'" & PagamentoAnticipato & "'," & EsitoID & ",'" & DateTimePicker3.Value.ToString.Substring(0, 10) & "')"

        sqlStr = sqlStr1.ToString & sqlStr

        CommandZ = New OleDbCommand(sqlStr, objConnection)
        ' The log row is written before any refund lookup, so it stays stored even if a later step
        ' throws.
        adapter = CommandZ.ExecuteScalar()
        If Me.Operazione = "R" Then

            ' Filters on IDDocumento=NewIDL and reads that column back, so NewIDS equals NewIDL.
            ' The row exists because it was inserted just above.
            sqlStr1 = "SELECT IDDocumento FROM SistemaTSGestione WHERE TipoDocumento='Scontrino' AND IDDocumento=" & NewIDL

            Dim ComandoXX As New OleDbCommand(sqlStr1, objConnection)
            Dim ReaderMERCE As OleDbDataReader
            ReaderMERCE = ComandoXX.ExecuteReader()
            ReaderMERCE.Read()
            Dim NewIDS As Integer
            NewIDS = ReaderMERCE(0)
            ReaderMERCE.Close()

            ' Looks for the original document in priority order: invoice, then fiscal receipt,
            ' then receipt. The first non-zero ID wins; for example rvFatt 0 and rvRF 17 give type
            ' "RicevutaFiscale" and ID 17, and receipts are never queried.
            rvFatt = PresenzaFattura(NumScontrino)

            If (rvFatt <> 0) Then
                'Fattura[PRIORITA 1]
                PagAnticipato = "Fattura"
                RetValue = rvFatt
            End If
            If (rvFatt = 0) Then
                rvRF = PresenzaRicevuta(NumScontrino)
                If (rvRF <> 0) Then
                    'Ricevuta Fiscale[PRIORITA 2]
                    PagAnticipato = "RicevutaFiscale"
                    RetValue = rvRF
                End If
            End If
            ' rvRF and rvScont start at 0, so a lookup that was skipped counts as not found in
            ' these combined tests.
            If ((rvFatt = 0) And (rvRF = 0)) Then
                rvScont = PresenzaScontrino(NumScontrino)
                If (rvScont <> 0) Then
                    'Scontrino [PRIORITA 3]
                    PagAnticipato = "Scontrino"
                    RetValue = rvScont
                End If
            End If
            ' When nothing matches, the refund row records type "Sconosciuto" and document ID 0.
            If ((rvFatt = 0) And (rvRF = 0) And (rvScont = 0)) Then
                PagAnticipato = "Sconosciuto"
                RetValue = 0
            End If


            'IDS ID del documento di rimborso
            sqlStr1 = "INSERT INTO SistemaTSRimborso (IDDocInvio,IDDocRimborso,TipoDocRimborso,"
            sqlStr1 = sqlStr1 & "DataRimborso,NumCassaRimborso,NumDocRimborso,Piva)"
            sqlStr1 = sqlStr1 & " VALUES "

            sqlStr1 = sqlStr1 & "(" & NewIDS & "," & RetValue & ",'" & PagAnticipato & "',"
            ' NumDocRimborso is bound as a parameter from the raw TextBox11 text, so unlike the
            ' spliced values its quotes are not doubled.
            sqlStr1 = sqlStr1 & "'" & Me.DateTimePicker2.Value.Date.ToString.Substring(0, 10) & "','" & Me.TextBox9.Text.Replace("'", "''") & "'," & "?" & ",'" & Me.TextBox13.Text.Replace("'", "''") & "')"
            CommandZZ = New OleDbCommand(sqlStr1, objConnection)
            CommandZZ.Parameters.AddWithValue("?", Me.TextBox11.Text)
            result = CommandZZ.ExecuteScalar()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns CampoA1 of a Table01 row whose CampoA2 equals NumScontrino and whose CampoA1 is not
    ''' empty, or 0 when there is none. The count query runs first so a missing row returns 0
    ''' instead of throwing. With several matches, the first row read is used. The value is
    ''' converted to Integer on assignment, so a non-numeric CampoA1 throws. objConnection must
    ''' already be open.
    ''' </summary>
    Public Function PresenzaFattura(ByVal NumScontrino As String) As Integer

        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Result As Object
        Result = ("SELECT Count(*) FROM Table01 WHERE CampoA2='" & NumScontrino & "' And CampoA1<>''")
        Command = New OleDbCommand(Result, objConnection)
        Reader = Command.ExecuteReader
        Reader.Read()
        If Reader(0) > 0 Then
            Reader.Close()
            Result = ("SELECT CampoA1 FROM Table01 WHERE CampoA2='" & NumScontrino & "' And CampoA1<>''")
            Dim Command1 As New OleDbCommand(Result, objConnection)
            Dim Reader2 As OleDbDataReader
            Reader2 = Command1.ExecuteReader
            Reader2.Read()
            PresenzaFattura = Reader2(0)
            Reader2.Close()
        Else
            Reader.Close()
            PresenzaFattura = 0
        End If

    End Function
    ''' <summary>
    ''' Same pattern, matching CampoA8 with a non-empty CampoA7; the value returned is
    ''' CampoA7.
    ''' </summary>
    Public Function PresenzaRicevuta(ByVal NumScontrino As String) As Integer

        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Result As Object
        ' Like PresenzaFattura, this expects an open connection and a number whose quotes are
        ' already doubled, since it is placed straight into the SQL text.
        Result = ("SELECT Count(*) FROM Table01 WHERE CampoA8='" & NumScontrino & "' And CampoA7<>''")
        Command = New OleDbCommand(Result, objConnection)
        Reader = Command.ExecuteReader
        Reader.Read()
        If Reader(0) > 0 Then
            Reader.Close()
            Result = ("SELECT CampoA7 FROM Table01 WHERE CampoA8='" & NumScontrino & "' And CampoA7<>''")
            Dim Command1 As New OleDbCommand(Result, objConnection)
            Dim Reader2 As OleDbDataReader
            Reader2 = Command1.ExecuteReader
            Reader2.Read()
            PresenzaRicevuta = Reader2(0)
            Reader2.Close()
        Else
            Reader.Close()
            PresenzaRicevuta = 0
        End If

    End Function
    ''' <summary>
    ''' Returns the ID of a StoricoListaVendite row with this receipt number, or 0 if there is none.
    ''' A sale stores one row per line, so the first row read is returned, and with no ORDER BY the
    ''' database decides which row that is. Needs objConnection open.
    ''' </summary>
    Public Function PresenzaScontrino(ByVal NumScontrino As String) As Integer

        Dim Command As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Result As Object
        Result = ("SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino='" & NumScontrino & "'")
        Command = New OleDbCommand(Result, objConnection)
        Reader = Command.ExecuteReader
        Reader.Read()
        If Reader(0) > 0 Then
            Reader.Close()
            Result = ("SELECT ID FROM StoricoListaVendite WHERE NumScontrino='" & NumScontrino & "'")
            Dim Command1 As New OleDbCommand(Result, objConnection)
            Dim Reader2 As OleDbDataReader
            Reader2 = Command1.ExecuteReader
            Reader2.Read()
            PresenzaScontrino = Reader2(0)
            Reader2.Close()
        Else
            Reader.Close()
            PresenzaScontrino = 0
        End If

    End Function
    ''' <summary>
    ''' Copies FileXML to file.xml in the SistemaSTzip folder under the startup path, creating the
    ''' folder when needed. It also removes any existing scontrinoXML.zip from the SistemaTS folder.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)
        If Not (Directory.Exists(Application.StartupPath + "\SistemaSTzip\")) Then
            Directory.CreateDirectory(Application.StartupPath + "\SistemaSTzip\")
        End If
        ' File.Copy without overwrite throws when the target exists, so the previous copy is
        ' deleted first. A missing FileXML still makes the copy throw.
        If File.Exists(Application.StartupPath + "\SistemaSTzip\file.xml") Then
            File.Delete(Application.StartupPath + "\SistemaSTzip\file.xml")
        End If
        File.Copy(FileXML, Application.StartupPath + "\SistemaSTzip\file.xml")
        Dim sTempDir As String = Application.StartupPath + "\SistemaSTzip\"
        Dim zipFileName As String = Application.StartupPath + "\SistemaTS\scontrinoXML.zip"

        If File.Exists(Application.StartupPath + "\SistemaTS\scontrinoXML.zip") Then
            File.Delete(Application.StartupPath + "\SistemaTS\scontrinoXML.zip")
        End If
    End Sub
    ''' <summary>
    ''' Deletes the file named sProtocollo plus ".cvs" from the SistemaTS folder under the startup
    ''' path, if that file exists.
    ''' </summary>
    Private Sub UnZipSystem(ByVal FileXML As String)
        Dim zipFileName As String
        zipFileName = FileXML
        Dim sTempDir As String = Application.StartupPath + "\SistemaTS\"
        If File.Exists(Application.StartupPath + "\SistemaTS\" & sProtocollo & ".cvs") Then
            File.Delete(Application.StartupPath + "\SistemaTS\" & sProtocollo & ".cvs")
        End If

    End Sub
    Public Function InvioDati()

    End Function
    Private Sub RecuperaDettaglioErrore(ByVal nroProtocollo As String)

    End Sub
    ''' <summary>
    ''' Encrypts the trimmed PIN with the public RSA key of the certificate file in the startup
    ''' folder and returns the ciphertext as Base64. A missing file makes loading throw, and a
    ''' certificate without an RSA key makes the cast throw. The text is ASCII-encoded, so non-ASCII
    ''' characters become "?".
    ''' </summary>
    Private Function CifraPinCode(ByVal PinCodeInChiaro As String)
        Dim rsa As RSACryptoServiceProvider = New RSACryptoServiceProvider
        ' Encrypt with False selects PKCS#1 v1.5 padding. The padding is random, so the same PIN
        ' gives a different string on each call. Input is limited to the key size in bytes minus
        ' 11, e.g. 245 bytes for a 2048-bit key.
        Dim cer As X509Certificate2 = New X509Certificate2(Application.StartupPath + "\SanitelCF.cer")
        'Carichiamo la chiave pubblica dal certificato
        rsa = CType(cer.PublicKey.Key, RSACryptoServiceProvider)
        'Prepariamo data in bytes
        Dim dataToEncrypt As Byte() = ASCIIEncoding.ASCII.GetBytes(PinCodeInChiaro.Trim())
        'Cifriamo
        Dim EncryptedData As Byte() = rsa.Encrypt(dataToEncrypt, False)
        'Otteniamo il PinCode Criptato
        Return Convert.ToBase64String(EncryptedData)
    End Function
    Private Sub RichiediDPF()

    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

    End Sub


    ''' <summary>
    ''' Only shows an information box about a feature planned for a later update; it reads and
    ''' writes no data.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
               "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
               "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
               "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & _
               "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")

    End Sub


End Class
