' Copies the rows of local OleDb tables into per-network MySQL tables, whose names are the local
' name plus "OL" plus IDRete, and starts client insert, update and delete jobs on background
' workers. Both copy routines read the online table's column list to build an INSERT header whose
' first value is @NomeLocale. They then walk the local rows in order, turning each column into an
' inline literal or a @pN parameter collected by ParametroValore. sincronizzaTabellaOnLine swaps
' local client, glasses and lens ids for online ids using the IDCliente, IDOcchiali, IDLENTEDX and
' IDLENTESX maps. sincronizzaMontatureOnLine records pairs of local and online frame ids in
' IDMontature. Both share objConnection (local) and objConnection2 (MySQL), opening them when
' closed and closing them before returning.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.ServiceModel
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Data
Imports System.Collections.Generic

Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form

#Region "Sincronizza AOL Tabelle"

    ''' <summary>
    ''' Copies every row of the local table NomeTabella into its online counterpart, one INSERT per
    ''' row. Values line up with the online columns by position only. The first online column
    ''' receives NomeLocale, and the local columns follow in their own order.
    ''' </summary>
    Private Sub sincronizzaTabellaOnLine(ByVal NomeTabella As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The row count sets the progress bar maximum and the number of Read calls in the copy
        ' loop, so it must match what the later SELECT * returns.
        Dim sel1 As String = "SELECT Count(*) FROM " & NomeTabella
        Dim com1 As New OleDbCommand(sel1, objConnection)
        Dim rd1 As OleDbDataReader = com1.ExecuteReader
        rd1.Read()
        Dim ctr1 As Integer = rd1.Item(0)
        rd1.Close()

        ' An empty local table skips all online work; only the final connection cleanup runs.
        If ctr1 > 0 Then

            ' Each known table drives its own progress bar. Any other name still copies, but shows
            ' no progress.
            If NomeTabella = "Scheda21Punti" Then
                ProgressBar4.Maximum = ctr1
            End If
            If NomeTabella = "LentineScheda" Then
                ProgressBar6.Maximum = ctr1
            End If
            If NomeTabella = "Visite" Then
                ProgressBar8.Maximum = ctr1
            End If
            If NomeTabella = "Privacy" Then
                ProgressBar5.Maximum = ctr1
            End If
            If NomeTabella = "Occhiali" Then
                ProgressBar10.Maximum = ctr1
            End If
            If NomeTabella = "LentiOcchialiDX" Then
                ProgressBar11.Maximum = ctr1
            End If
            If NomeTabella = "LentiOcchialiSX" Then
                ProgressBar12.Maximum = ctr1
            End If
            If NomeTabella = "DettaglioMontatura" Then
                ProgressBar13.Maximum = ctr1
            End If
            If NomeTabella = "DettaglioLenteDX" Then
                ProgressBar14.Maximum = ctr1
            End If
            If NomeTabella = "DettaglioLenteSX" Then
                ProgressBar15.Maximum = ctr1
            End If
            If NomeTabella = "TessereFidelity" Then
                ProgressBar16.Maximum = ctr1
            End If

            Dim FirstRow As String = ""

            Dim ctr2 As Integer = 0, ctr4 As Integer = 0
            Dim NumCol1 As Integer = 0, NumCol2 As Integer = 0, controller213 As Integer = 0
            Dim rd2, rd3 As MySqlDataReader
            Dim rd21, rd22 As OleDbDataReader

            Dim mytd1 As New DataTable
            Dim mytd2 As New DataTable

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            ' The online table name is the local name with "OL" and the network id appended, for
            ' example Visite with IDRete 7 gives VisiteOL7.
            Dim sel2 As String = "Select * From " & NomeTabella & "OL" & IDRete
            Dim com2 As New MySqlCommand(sel2, objConnection2)
            rd2 = com2.ExecuteReader
            mytd1.Load(rd2)

            Dim mc21 As DataColumn

            ' The column count sizes the name and type arrays below.
            For Each mc21 In mytd1.Columns
                NumCol1 = NumCol1 + 1
            Next

            ' A VB array declared with upper bound NumCol1 has NumCol1 + 1 slots, so the last slot
            ' stays empty.
            Dim colname1(NumCol1), coltype1(NumCol1) As String
            mytd1.Load(rd2)

            For Each mc21 In mytd1.Columns
                colname1(ctr2) = mc21.ColumnName
                coltype1(ctr2) = mc21.DataType.Name
                ctr2 = ctr2 + 1
            Next

            Dim mc22 As DataColumn

            ' The local column names and types decide how each value is rendered. The online names
            ' only form the INSERT column list.
            Dim sel22 As String = "SELECT * FROM " & NomeTabella

            Dim com22 As New OleDbCommand(sel22, objConnection)

            rd22 = com22.ExecuteReader
            mytd2.Load(rd22)

            For Each mc22 In mytd2.Columns
                NumCol2 = NumCol2 + 1
            Next


            Dim colname2(NumCol2), coltype2(NumCol2) As String

            mytd2.Load(rd22)
            For Each mc22 In mytd2.Columns
                colname2(ctr4) = mc22.ColumnName
                coltype2(ctr4) = mc22.DataType.Name
                ctr4 = ctr4 + 1
            Next

            ' With online columns A, B and C, the header grows to "INSERT INTO VisiteOL7
            ' (A,B,C,)". The replace then turns ",)" into ") VALUES (@NomeLocale,", leaving the
            ' values list open for each row.
            Dim myArr As Object = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("

            Dim myvar As Integer = 0
            For myvar = 0 To NumCol1 - 1 Step 1
                myArr = myArr & colname1(myvar) & ","
            Next

            myArr = myArr & ")"
            myArr = myArr.Replace(",)", ") VALUES (@NomeLocale,")
            Dim ACapo As String = "'"
            Dim Stringa2 As String = ""
            Dim Valori As New List(Of String)

            ' The MySQL connection is released while the local rows are read, and reopened per row
            ' just before each insert.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            Dim sel3 As String = "SELECT * FROM " & NomeTabella
            Dim com3 As New OleDbCommand(sel3, objConnection)
            Dim rd3A As OleDbDataReader = com3.ExecuteReader

            ' Reads exactly ctr1 rows. The reader is advanced once per pass with no check of
            ' Read's result.
            For ctr3 As Integer = 0 To ctr1 - 1 Step 1
                If NomeTabella = "Scheda21Punti" Then
                    ProgressBar4.Value = ctr3 + 1
                End If
                If NomeTabella = "LentineScheda" Then
                    ProgressBar6.Value = ctr3 + 1
                End If
                If NomeTabella = "Visite" Then
                    ProgressBar8.Value = ctr3 + 1
                End If
                If NomeTabella = "Privacy" Then
                    ProgressBar5.Value = ctr3 + 1
                End If
                If NomeTabella = "LentiOcchialiDX" Then
                    ProgressBar11.Value = ctr3 + 1
                End If
                If NomeTabella = "LentiOcchialiSX" Then
                    ProgressBar12.Value = ctr3 + 1
                End If
                If NomeTabella = "DettaglioMontatura" Then
                    ProgressBar13.Value = ctr3 + 1
                End If
                If NomeTabella = "DettaglioLenteDX" Then
                    ProgressBar14.Value = ctr3 + 1
                End If
                If NomeTabella = "DettaglioLenteSX" Then
                    ProgressBar15.Value = ctr3 + 1
                End If
                If NomeTabella = "TessereFidelity" Then
                    ProgressBar16.Value = ctr3 + 1
                End If

                rd3A.Read()
                Stringa2 = ""
                ' Parameter numbering restarts at @p0 for every row, because each row gets its own
                ' command.
                Valori.Clear()

                For ctr4 = 0 To NumCol2 - 1 Step 1
                    ' Type names are normalised: String becomes Text, Int32 becomes Int and
                    ' DateTime becomes Date. Text and Date are quoted and Int is not. Any other
                    ' type, such as Double, leaves ACapo as an earlier column set it.
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                        ACapo = "'"
                    End If
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        ACapo = "'"
                    End If
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                        ACapo = ""
                    End If

                    ' The length before this column is saved so the step at the end can tell
                    ' whether anything was appended.
                    Dim Prima As Integer = Stringa2.Length
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then

                        Dim varDataTmp As DateTime
                        ' Dates are sent without the time of day and without zero padding, so
                        ' month 3 and day 9 give "-3-9 00:00:00". A value that cannot be cast,
                        ' such as a DBNull, falls back to the fixed 1900 value.
                        Try
                            varDataTmp = rd3A.Item(ctr4)
                            Stringa2 = Stringa2 & ParametroValore(Valori, varDataTmp.Year & "-" & varDataTmp.Month & "-" & varDataTmp.Day & " 00:00:00") & ","
                        Catch ex As Exception
                            Stringa2 = Stringa2 & ParametroValore(Valori, "1900-01-01-00:00:00") & ","
                        End Try

                    ElseIf colname2(ctr4) = "ID" Then
                        ' The local ID is inlined unquoted and is followed by an extra Null. Each
                        ' ID column therefore fills two online columns, and every later value
                        ' shifts one position to the right.
                        Stringa2 = Stringa2 & rd3A.Item(ctr4) & ",Null,"

                    ElseIf colname2(ctr4) = "IDCliente" Or colname2(ctr4) = "IDCLIENTE" Or colname2(ctr4) = "Cliente" Then
                        ' Ids are compared by their string form, so a numeric field and a text
                        ' entry in the map can match.
                        For ControllerCli As Integer = 0 To Me.NUMEROCLI - 1 Step 1
                            If Me.IDCliente(ControllerCli, 1).ToString = rd3A.Item(ctr4).ToString Then
                                ' The local client id is swapped for its online id and quoted per
                                ' ACapo. If no entry among the first NUMEROCLI matches, the value
                                ' is Null, as for a glasses or lens id.
                                Stringa2 = Stringa2 & ACapo & Me.IDCliente(ControllerCli, 2).ToString.Replace("'", "''") & ACapo & ","
                                Exit For
                            End If
                        Next

                    ElseIf colname2(ctr4) = "Occhiale" Then
                        ' Glasses ids are swapped through IDOcchiali in the same way as client
                        ' ids, with the search limited to the first NUMEROOCCHILI entries.
                        For ControllerOcch As Integer = 0 To Me.NUMEROOCCHILI - 1 Step 1
                            If Me.IDOcchiali(ControllerOcch, 1).ToString = rd3A.Item(ctr4).ToString Then
                                Stringa2 = Stringa2 & ACapo & Me.IDOcchiali(ControllerOcch, 2).ToString.Replace("'", "''") & ACapo & ","
                                Exit For
                            End If
                        Next

                    ElseIf colname2(ctr4) = "Lente" And NomeTabella = "DettaglioLenteDX" Then
                        ' A Lente column is mapped through the right or left lens table only in
                        ' the two detail tables. In any other table it falls through to the
                        ' generic branches below.
                        For ControllerlenteDX As Integer = 0 To Me.NUMEROLDX - 1 Step 1
                            If Me.IDLENTEDX(ControllerlenteDX, 1).ToString = rd3A.Item(ctr4).ToString Then
                                Stringa2 = Stringa2 & ACapo & Me.IDLENTEDX(ControllerlenteDX, 2).ToString.Replace("'", "''") & ACapo & ","
                                Exit For
                            End If
                        Next

                    ElseIf colname2(ctr4) = "Lente" And NomeTabella = "DettaglioLenteSX" Then
                        For ControllerlenteSX As Integer = 0 To Me.NUMEROLSX - 1 Step 1
                            If Me.IDLENTESX(ControllerlenteSX, 1).ToString = rd3A.Item(ctr4).ToString Then
                                Stringa2 = Stringa2 & ACapo & Me.IDLENTESX(ControllerlenteSX, 2).ToString.Replace("'", "''") & ACapo & ","
                                Exit For
                            End If
                        Next

                    ElseIf ACapo = "" And rd3A.Item(ctr4).ToString = "" Then
                        ' An empty unquoted value becomes 0, so a blank numeric field is still
                        ' written as a number.
                        Stringa2 = Stringa2 & ACapo & "0" & ACapo & ","
                    ElseIf ACapo = "'" Then
                        ' Quoted values go through parameters, so quotes and dates in text need no
                        ' escaping here.
                        Stringa2 = Stringa2 & ParametroValore(Valori, rd3A.Item(ctr4).ToString) & ","
                    Else
                        ' Unquoted values are inlined using the invariant culture, so a decimal is
                        ' written with a point (1.5) whatever the machine's regional settings.
                        Stringa2 = Stringa2 & Convert.ToString(rd3A.Item(ctr4), System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''") & ","
                    End If
                    ' A column that added nothing, such as an id with no match in its map, becomes
                    ' Null. This keeps the value count aligned with the columns.
                    If Stringa2.Length = Prima Then Stringa2 = Stringa2 & "Null,"

                Next

                ' Appending ")" and replacing ",)" removes the trailing comma left by the last
                ' column.
                Stringa2 = Stringa2 & ")"
                Stringa2 = Stringa2.Replace(",)", ")")


                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If


                ' Each row runs in its own command with NomeLocale and the row's @p values. Any
                ' failure is swallowed, so a rejected row is skipped and the loop continues.
                Try
                    Dim myArr2 As String = myArr & Stringa2
                    Dim cmdC As MySqlCommand = New MySqlCommand(myArr2, objConnection2)
                    cmdC.Parameters.AddWithValue("@NomeLocale", Me.NomeLocale)
                    For ctrP As Integer = 0 To Valori.Count - 1
                        cmdC.Parameters.AddWithValue("@p" & ctrP.ToString, Valori(ctrP))
                    Next
                    Dim UDB As MySqlDataAdapter = cmdC.ExecuteScalar
                Catch ex As Exception

                End Try

                ' The connection is closed after every row.
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

            Next

            ' The local reader is closed only after all ctr1 rows have been read.
            rd3A.Close()

        End If

        ' Final cleanup runs whether or not any rows were copied.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies local frame rows online like sincronizzaTabellaOnLine, but with no id remapping. Row
    ''' by row it fills IDMontature(i, 1) with the local first-column value and IDMontature(i, 2)
    ''' with the online ID, so row i of the map matches the i-th local row read.
    ''' </summary>
    Private Sub sincronizzaMontatureOnLine(ByVal NomeTabella As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sel1 As String = "SELECT Count(*) FROM " & NomeTabella
        Dim com1 As New OleDbCommand(sel1, objConnection)
        Dim rd1 As OleDbDataReader = com1.ExecuteReader
        rd1.Read()
        Dim ctr1 As Integer = rd1.Item(0)
        rd1.Close()

        If ctr1 > 0 Then
            ' The frame copy always reports progress on ProgressBar9.
            ProgressBar9.Maximum = ctr1
            Dim FirstRow As String = ""

            Dim ctr2 As Integer = 0, ctr4 As Integer = 0
            Dim NumCol1 As Integer = 0, NumCol2 As Integer = 0, controller213 As Integer = 0
            Dim rd2, rd3 As MySqlDataReader
            Dim rd21, rd22 As OleDbDataReader

            Dim mytd1 As New DataTable
            Dim mytd2 As New DataTable

            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            Dim sel2 As String = "Select * From " & NomeTabella & "OL" & IDRete
            Dim com2 As New MySqlCommand(sel2, objConnection2)
            rd2 = com2.ExecuteReader
            mytd1.Load(rd2)

            Dim mc21 As DataColumn

            For Each mc21 In mytd1.Columns
                NumCol1 = NumCol1 + 1
            Next

            Dim colname1(NumCol1), coltype1(NumCol1) As String
            mytd1.Load(rd2)

            For Each mc21 In mytd1.Columns
                colname1(ctr2) = mc21.ColumnName
                coltype1(ctr2) = mc21.DataType.Name
                ctr2 = ctr2 + 1
            Next

            Dim mc22 As DataColumn

            Dim sel22 As String = "SELECT * FROM " & NomeTabella

            Dim com22 As New OleDbCommand(sel22, objConnection)

            rd22 = com22.ExecuteReader
            mytd2.Load(rd22)

            For Each mc22 In mytd2.Columns
                NumCol2 = NumCol2 + 1
            Next


            Dim colname2(NumCol2), coltype2(NumCol2) As String

            mytd2.Load(rd22)
            For Each mc22 In mytd2.Columns
                colname2(ctr4) = mc22.ColumnName
                coltype2(ctr4) = mc22.DataType.Name
                ctr4 = ctr4 + 1
            Next

            Dim myArr As Object = "INSERT INTO " & NomeTabella & "OL" & IDRete & " ("

            Dim myvar As Integer = 0
            For myvar = 0 To NumCol1 - 1 Step 1
                myArr = myArr & colname1(myvar) & ","
            Next

            myArr = myArr & ")"
            myArr = myArr.Replace(",)", ") VALUES (@NomeLocale,")
            Dim ACapo As String = "'"
            Dim Stringa2 As String = ""
            Dim Valori As New List(Of String)

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            Dim sel3 As String = "SELECT * FROM " & NomeTabella
            Dim com3 As New OleDbCommand(sel3, objConnection)
            Dim rd3A As OleDbDataReader = com3.ExecuteReader
            ' The Finally block closes the reader and both connections even if a read or cast
            ' throws, for example on the unguarded date cast below.
            Try

            For ctr3 As Integer = 0 To ctr1 - 1 Step 1

                ProgressBar9.Value = ctr3 + 1

                rd3A.Read()
                ' Column 0 of the local row is stored as the local frame id; IDMontature must have
                ' at least ctr1 rows.
                Me.IDMontature(ctr3, 1) = rd3A.Item(0)

                Stringa2 = ""
                Valori.Clear()

                For ctr4 = 0 To NumCol2 - 1 Step 1
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Text" Then
                        ACapo = "'"
                    End If
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        ACapo = "'"
                    End If
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Int" Then
                        ACapo = ""
                    End If
                    ' Unlike the generic copy, a date that cannot be cast to DateTime throws here
                    ' and ends the whole loop.
                    If coltype2(ctr4).Replace("String", "Text").Replace("Int32", "Int").Replace("DateTime", "Date") = "Date" Then
                        Dim varDataTmp As DateTime
                        varDataTmp = rd3A.Item(ctr4)
                        Stringa2 = Stringa2 & ParametroValore(Valori, varDataTmp.Year & "-" & varDataTmp.Month & "-" & varDataTmp.Day & " 00:00:00") & ","
                    Else
                        Select Case colname2(ctr4)
                            ' As in the generic copy, the local ID is followed by an extra Null
                            ' that fills the next online column.
                            Case "ID"
                                Stringa2 = Stringa2 & rd3A.Item(ctr4) & ",Null,"

                            Case Else
                                If ACapo = "'" Then
                                    Stringa2 = Stringa2 & ParametroValore(Valori, rd3A.Item(ctr4).ToString) & ","
                                Else
                                    ' Unquoted values are inlined with the current culture, and
                                    ' empty values are not turned into 0 or Null here.
                                    Stringa2 = Stringa2 & rd3A.Item(ctr4).ToString.Replace("'", "''") & ","
                                End If

                        End Select

                    End If

                Next

                Stringa2 = Stringa2 & ")"
                Stringa2 = Stringa2.Replace(",)", ")")


                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If

                Dim myArr2 As String = myArr & Stringa2         'Mette insieme l'inizio del comdo SQL + il Values
                ' Records whether the insert succeeded, so a failed row gets online id 0 rather
                ' than some other row's ID.
                Dim Inserito As Boolean = False
                Try
                    Dim cmdC As MySqlCommand = New MySqlCommand(myArr2, objConnection2)
                    cmdC.Parameters.AddWithValue("@NomeLocale", Me.NomeLocale)
                    For ctrP As Integer = 0 To Valori.Count - 1
                        cmdC.Parameters.AddWithValue("@p" & ctrP.ToString, Valori(ctrP))
                    Next
                    Dim UDB As MySqlDataAdapter = cmdC.ExecuteScalar
                    Inserito = True
                Catch ex As Exception

                End Try


                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If


                ' The connection is closed after the insert and reopened at once for the MAX(ID)
                ' lookup.
                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If

                ' The online id of the row just inserted is taken as the highest ID for this
                ' store. If the insert failed, the frame gets no online id (0).
                sel2 = "Select MAX(ID) From " & NomeTabella & "OL" & IDRete & " WHERE Nomelocale=@NomeLocale"
                com2 = New MySqlCommand(sel2, objConnection2)
                com2.Parameters.AddWithValue("@NomeLocale", Me.NomeLocale)
                rd3 = com2.ExecuteReader
                rd3.Read()
                If Inserito Then
                    Me.IDMontature(ctr3, 2) = rd3.Item(0)
                Else
                    Me.IDMontature(ctr3, 2) = 0
                End If
                rd3.Close()

                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If

            Next

            Finally
                ' Runs once after the loop or after an exception. The cleanup after End If then
                ' finds both connections already closed.
                rd3A.Close()
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If


    End Sub

    Private Function ParametroValore(ByVal Valori As List(Of String), ByVal Valore As String) As String
        Valori.Add(Valore)
        Return "@p" & (Valori.Count - 1).ToString
    End Function

#End Region

#Region "DEL cliente AOL"


    ''' <summary>
    ''' Queues deletion of the online client IDdaAA on BackgroundWorker3. IDdelCLI is set before the
    ''' busy check, so a request made while the worker is running is dropped, but the field is still
    ''' overwritten.
    ''' </summary>
    Public Sub DelClienteAOL(ByVal IDdaAA As Integer)

        IDdelCLI = IDdaAA
        If Not BackgroundWorker3.IsBusy Then
            ConnessioneInternet()
            ' All three conditions are needed: the check box text must be "1", Connessione must be
            ' true, and StatoInternet must have a modem, LAN or proxy flag.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione And (StatoInternet And &H7) <> 0 Then
                BackgroundWorker3.RunWorkerAsync()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Queues an online client update on BackgroundWorker4. It sets both IDdelCLI and IDNewCli to
    ''' the same id and uses the same busy and connectivity gate as DelClienteAOL.
    ''' </summary>
    Public Sub ModClienteAOL(ByVal IDdaAA As Integer)

        IDdelCLI = IDdaAA
        IDNewCli = IDdaAA

        If Not BackgroundWorker4.IsBusy Then
            ConnessioneInternet()
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione And (StatoInternet And &H7) <> 0 Then
                BackgroundWorker4.RunWorkerAsync()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Queues an online client insert on BackgroundWorker2 after setting IDNewCli. The insert runs
    ''' only when the worker is idle and the same three connectivity conditions hold.
    ''' </summary>
    Public Sub InsClienteAOL(ByVal IDdaAA As Integer)

        IDNewCli = IDdaAA

        If Not BackgroundWorker2.IsBusy Then
            ConnessioneInternet()
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione And (StatoInternet And &H7) <> 0 Then
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Nothing is done when IDRete is empty; otherwise InsCLiSINC does
    ''' the work.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        If IDRete = "" Then Exit Sub
        InsCLiSINC()
    End Sub

End Class
