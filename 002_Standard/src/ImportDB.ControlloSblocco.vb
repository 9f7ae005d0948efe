' Checks that the local Access database exists, then enforces a demo period and an unlock code,
' working through the shared objConnection. ControlloDB looks for Database.mdb next to the
' executable and enables five menu items on Principale. controlloSecutityDEMO creates the
' DatiSoftware record on first launch and compares the hardware codes in two tables. It also
' checks operation dates against the install date and counts demo days; once the period ends,
' Sblocco must equal the encoded DatiHardware code. sblocco and controllaSECliente use the same
' digit-to-letter encoding and enable or disable ToolStripMenuItem57 by whether the stored code
' matches. Every method reports runtime errors through an ErrorMsg block that appends a line to
' Error.log.
Imports System.Data.OleDb
Imports System.IO


Partial Public Class ImportDB
    Inherits Form

    ''' <summary>
    ''' If Database.mdb is missing from the startup folder, shows an error and closes the form.
    ''' Otherwise it enables menu entries on Principale and resets the file attributes.
    ''' </summary>
    Private Sub ControlloDB()

        ' Any runtime error jumps to ErrorMsg. The same label is also reached by falling through
        ' on success, which is why the handler tests Err.Number before reporting.
        On Error GoTo ErrorMsg

        If File.Exists(Application.StartupPath & "\Database.mdb") = False Then
            MsgBox("ERRORE 5059" & Chr(13) & "Contattare il fornitore al numero : " & numtel & Chr(13) & "per richiedere assistenza tecnica.")
            Close()
            Exit Sub
        End If
        With Principale
            .ToolStripMenuItem26.Enabled = True
            .ToolStripMenuItem25.Enabled = True
            .ToolStripMenuItem24.Enabled = True
            .ToolStripMenuItem28.Enabled = True
            .EsportaToolStripMenuItem.Enabled = True
        End With

        ' FileAttributes.Normal replaces every other flag, so a read-only database copied from a
        ' CD or an archive becomes writable before it is opened.
        File.SetAttributes(Application.StartupPath & "\Database.mdb", FileAttributes.Normal)

ErrorMsg:

        ' vbEmpty compares as 0, so nothing is shown or logged when the method ran to its end
        ' without error. Each log line holds day/month/year and hour:minute without zero padding,
        ' then the error number, Err.Erl and the description.
        If Err.Number <> vbEmpty Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Validates the installation in stages: first-launch registration, matching hardware codes,
    ''' operation dates that are not earlier than the install day, then the demo countdown. After
    ''' the countdown the stored unlock code must match the encoded hardware code. Several failures
    ''' close the form.
    ''' </summary>
    Private Sub controlloSecutityDEMO()

        On Error GoTo ErrorMsg

        ' Carico dati Hardware
        Dim VolumeSerialNumber As Integer
        Dim MaxFileNameLen As Integer
        Dim VolFlags As Integer
        Dim VolName As String, VolType As String
        VolName = Space(255)
        VolType = Space(255)
        Dim nPar As String = "C:\"
        Dim nContX As String = VolName
        Dim ncont As Integer = 255
        ' Only VolumeSerialNumber from the C:\ root is used afterwards, as the CodiceHD stored on
        ' first launch. The 255-space strings give the call room for the volume name and type,
        ' which are never read.
        Dim GetVolInfo As Integer = CInt(GetVolumeInformation(nPar, nContX, ncont, VolumeSerialNumber, MaxFileNameLen, VolFlags, VolType, 255))
        Dim CodiceSblocco, SNHash As String
        ' Controlo se primo Avvio
        Dim Batchs As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        Else
        End If
        Batchs.Connection = objConnection
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM DatiSoftware"
        Dim com As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim dr As OleDbDataReader = com.ExecuteReader()
        Dim Esiste As Integer
        dr.Read()
        ' COUNT(*) always returns one row, so Read succeeds even on an empty table; zero marks the
        ' first launch.
        Esiste = dr.Item(0)
        dr.Close()

        If Esiste = 0 Then ' Record non esiste Primo Avvio
            Dim data As Date = Date.Now
            Dim Ida As OleDbDataAdapter
            ' OLE DB binds the ? markers by position, so the parameters must be added in the order
            ' DataInstall, CodiceHD whatever their names. ID 0 is the row that the later UPDATE
            ' statements target, and Licenza -1 is the first-launch value.
            strSQL = "INSERT INTO DatiSoftware (ID,DataInstall,CodiceHD,Sblocco,Licenza) VALUES (0,?,?,'0000000000',-1)"
            Dim c As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            ' CStr of a midnight Date stores the day as culture-formatted text; later reads
            ' convert it back to a Date.
            c.Parameters.AddWithValue("@DataInstall", CStr(data.Date))
            c.Parameters.AddWithValue("@CodiceHD", CStr(VolumeSerialNumber))
            Ida = c.ExecuteScalar()
            ' On first launch the method returns here, so the countdown starts without any
            ' hardware or code check.
            objConnection.Close()
            Exit Sub
        End If

        ' Controlli Validità Software
        Dim SNDataBase, SNHDB As String
        ' Each SELECT in this method reads only the first row returned, so DatiSoftware and
        ' DatiHardware are expected to hold one record each.
        strSQL = "SELECT CodiceHD FROM DatiSoftware"
        Dim com2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim dr2 As OleDbDataReader = com2.ExecuteReader()
        dr2.Read()
        SNDataBase = dr2.Item(0)
        dr2.Close()
        strSQL = "SELECT CodiceHD FROM DatiHardware"
        Dim com3 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim dr3 As OleDbDataReader = com3.ExecuteReader()
        dr3.Read()
        SNHDB = dr3.Item(0)
        dr3.Close()
        ' A CodiceHD that differs between DatiSoftware and DatiHardware offers a new unlock code
        ' through sblocco; declining closes the form.
        If SNDataBase <> SNHDB Then
            Dim messaggio As Integer = MsgBox("Il Database in uso non ha un corretto Codice di Sblocco." & Chr(13) & "Si vuole inserire un nuovo Codice di Sblocco", vbYesNo)
            If messaggio = vbYes Then
                sblocco()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If
            Else
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If
                Close()
            End If
        End If
        strSQL = "SELECT Count(*) FROM Operazioni"
        Dim com4 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim dr4 As OleDbDataReader = com4.ExecuteReader()
        Dim Fatto As Integer
        dr4.Read()
        Fatto = dr4.Item(0)
        dr4.Close()
        ' With no operations there is no row to read, so the date check is skipped.
        If Fatto > 0 Then
            Dim DataINS As Date
            strSQL = "SELECT DataInstall FROM DatiSoftware"
            Dim com8 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim dr8 As OleDbDataReader = com8.ExecuteReader()
            dr8.Read()
            DataINS = dr8.Item(0)
            dr8.Close()
            Dim Data1 As Date
            ' Ascending order makes the first row the earliest operation. Any operation dated
            ' before the install day is treated as database damage.
            strSQL = "SELECT Data FROM Operazioni ORDER BY Data"
            Dim com9 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim dr9 As OleDbDataReader = com9.ExecuteReader()
            dr9.Read()
            Data1 = dr9.Item(0)
            dr9.Close()
            If Data1.Date < DataINS.Date Then
                MsgBox("Rilevato un grave danneggiamento del DataBase." & Chr(13) & "Contattare il fornitore al numero : " & numtel)
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If
                Close()
                Exit Sub
            End If
        End If
        ' Controllo Software In Demo
        strSQL = "SELECT DataInstall FROM DatiSoftware"
        Dim com5 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim dr5 As OleDbDataReader = com5.ExecuteReader()
        Dim DataInstall As Date
        dr5.Read()
        DataInstall = dr5.Item(0)
        dr5.Close()
        Dim data3 As Date = Date.Now
        Dim data4 As Date = data3.Date
        ' Both dates sit at midnight, so Days counts whole days since installation. With
        ' GiorniDemo of 30, say, an install 25 days ago gives 25, which is under 30 and above 20,
        ' so the warning reports 5 days left.
        Dim diff5 As TimeSpan = data4.Subtract(DataInstall)
        ' Inside the demo period nothing else is checked. From day GiorniDemo onward the stored
        ' Sblocco must equal the encoded hardware code.
        If diff5.Days < GiorniDemo Then

            If diff5.Days > (GiorniDemo - 10) Then
                MsgBox("La versione Demo si bloccherà tra giorni  " & GiorniDemo - diff5.Days & Chr(13) & "Per acquistare il prodotto contattare il fornitore al numero : " & numtel)
            End If
            objConnection.Close()
        Else
            ' Controllo License Key
            strSQL = "SELECT Sblocco FROM DatiSoftware"
            Dim comS As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim drS As OleDbDataReader = comS.ExecuteReader()
            drS.Read()
            CodiceSblocco = drS.Item(0)
            drS.Close()

            ' VerificaKey

            SNHash = SNHDB
            ' Each digit and hyphen in the DatiHardware code becomes a fixed two-letter pair, and
            ' every other character passes unchanged. No pair contains a digit or a hyphen, so
            ' later Replace calls never touch earlier output: "12-3" becomes "ECIDSXOF".
            SNHash = Replace(SNHash, "0", "AM")
            SNHash = Replace(SNHash, "1", "EC")
            SNHash = Replace(SNHash, "2", "ID")
            SNHash = Replace(SNHash, "3", "OF")
            SNHash = Replace(SNHash, "4", "UG")
            SNHash = Replace(SNHash, "5", "AK")
            SNHash = Replace(SNHash, "6", "EZ")
            SNHash = Replace(SNHash, "7", "IW")
            SNHash = Replace(SNHash, "8", "OP")
            SNHash = Replace(SNHash, "9", "UD")
            SNHash = Replace(SNHash, "-", "SX")
            ' The encoding leaves no 0 characters, so a stored "0" widened to nine zeros can never
            ' equal SNHash and always leads to the code prompt.
            If CodiceSblocco = "0" Then
                CodiceSblocco = "000000000"
            End If
            If SNHash <> CodiceSblocco Then
                Dim messaggio As Integer = MsgBox("Richiesto codice di attivazione valido." & Chr(13) & "Si dispone del codice d'attivazione?", vbYesNo)
                If messaggio = vbYes Then
                    objConnection.Close()
                    ' Sblocco is read again after InsSbloccoDEMO has been shown and closed. A new
                    ' code counts only if that form stored it in DatiSoftware.
                    InsSbloccoDEMO.MdiParent = Me
                    InsSbloccoDEMO.Show()
                    InsSbloccoDEMO.Close()
                    objConnection.Open()
                    strSQL = "SELECT Sblocco FROM DatiSoftware"
                    Dim comS1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
                    Dim drS1 As OleDbDataReader = comS1.ExecuteReader()
                    Dim NewSblocco As String
                    drS1.Read()
                    NewSblocco = drS1.Item(0)
                    drS1.Close()
                    If NewSblocco = SNHash Then
                        MsgBox("Codice Corretto." & Chr(13) & "Demo sbloccata!")
                        ' Licenza -2 on the ID 0 row records the unlock, in place of the -1
                        ' written at first launch.
                        strSQL = "UPDATE DatiSoftware SET Licenza=-2 WHERE ID=0"
                        Dim comS3 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
                        Dim adaS3 As OleDbDataAdapter = comS3.ExecuteScalar()
                        ' The menu item is disabled once the code matches, the same rule that
                        ' controllaSECliente applies.
                        Principale.ToolStripMenuItem57.Enabled = False
                    Else
                        MsgBox("Codice Errato")
                        Principale.ToolStripMenuItem57.Enabled = True
                        If objConnection.State = ConnectionState.Open Then
                            objConnection.Close()
                        Else
                        End If
                        Close()
                    End If
                Else
                    ' Without a code the form closes and the remaining checks are skipped.
                    MsgBox("Per ottenere il codice di accesso," & Chr(13) & "contattare il fornitore" & Chr(13) & "al numero telefonico : " & numtel)
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    Else
                    End If
                    Close()
                    Exit Sub
                End If
            End If
            SNHDB = SNHash
            strSQL = "SELECT DataInstall FROM DatiSoftware"
            Dim com6 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim dr6 As OleDbDataReader = com6.ExecuteReader()
            Dim DataInstall2 As Date
            dr6.Read()
            DataInstall2 = dr6.Item(0)
            dr6.Close()
            Dim data4B As Date = Date.Now
            Dim data5 As Date = data4B.Date
            Dim diff7 As TimeSpan = data5.Subtract(DataInstall2)
            If diff7.Days < GiorniDemo And SNHash <> CodiceSblocco Then
                If diff7.Days > (GiorniDemo - 10) Then
                    MsgBox("La versione Demo si bloccherà tra giorni  " & GiorniDemo - diff7.Days & Chr(13) & "Per acquistare il prodotto contattare il fornitore al numero : " & numtel)
                End If
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If

                Principale.ToolStripMenuItem57.Enabled = False
                Exit Sub
            Else
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If
            End If
        End If

' This handler is shared with the normal exit path, as in ControlloDB.
ErrorMsg:

        If Err.Number <> vbEmpty Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the encoded hardware code and compares it with the stored Sblocco without any
    ''' dialog. ToolStripMenuItem57 on Principale stays enabled while the two differ and is disabled
    ''' once they match.
    ''' </summary>
    Private Sub controllaSECliente()

        On Error GoTo ErrorMsg

        Dim batch3 As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        Else
        End If
        batch3.Connection = objConnection
        Dim strSQL2 As String
        Dim CodiceSblocco, SNHash As String
        ' Controlla Sblocco
        strSQL2 = "SELECT Sblocco FROM DatiSoftware"
        Dim comS As OleDbCommand = New OleDbCommand(strSQL2, objConnection)
        Dim drS As OleDbDataReader = comS.ExecuteReader()
        drS.Read()
        ' Only the first DatiSoftware row is read, as in the other methods.
        CodiceSblocco = drS.Item(0)
        drS.Close()
        strSQL2 = "SELECT CodiceHD FROM DatiHardware"
        Dim comHD As OleDbCommand = New OleDbCommand(strSQL2, objConnection)
        Dim drHD As OleDbDataReader = comHD.ExecuteReader()
        Dim SNHDB As String
        drHD.Read()
        SNHDB = drHD.Item(0)
        drHD.Close()
        SNHash = SNHDB
        ' This is the same encoding as in controlloSecutityDEMO, and all three copies must change
        ' together. Otherwise a code accepted by one method would be refused by another.
        SNHash = Replace(SNHash, "0", "AM")
        SNHash = Replace(SNHash, "1", "EC")
        SNHash = Replace(SNHash, "2", "ID")
        SNHash = Replace(SNHash, "3", "OF")
        SNHash = Replace(SNHash, "4", "UG")
        SNHash = Replace(SNHash, "5", "AK")
        SNHash = Replace(SNHash, "6", "EZ")
        SNHash = Replace(SNHash, "7", "IW")
        SNHash = Replace(SNHash, "8", "OP")
        SNHash = Replace(SNHash, "9", "UD")
        SNHash = Replace(SNHash, "-", "SX")
        ' An empty Sblocco becomes nine zeros, which never equals the letters-only encoding, so
        ' the menu item stays enabled.
        If CodiceSblocco = "" Then
            CodiceSblocco = "000000000"
        End If
        If SNHash <> CodiceSblocco Then
            Principale.ToolStripMenuItem57.Enabled = True
        Else
            Principale.ToolStripMenuItem57.Enabled = False
        End If
        ' The connection is closed on the normal path, so callers that closed it first get it back
        ' in the same state.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        Else
        End If

ErrorMsg:

        If Err.Number <> vbEmpty Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Shows InsSbloccoDEMO under Principale, then compares the stored Sblocco with the encoded
    ''' DatiHardware code. An empty code ends silently and a wrong one shows two messages. A correct
    ''' one is written back with Licenza -2 and disables ToolStripMenuItem57. Both non-empty
    ''' outcomes close the connection and then call controllaSECliente, which reopens it and sets
    ''' the menu item again from the stored data.
    ''' </summary>
    Private Sub sblocco()

        On Error GoTo ErrorMsg

        InsSbloccoDEMO.MdiParent = Principale
        InsSbloccoDEMO.Show()
        InsSbloccoDEMO.Close()
        ' InsSbloccoDEMO is handled before the connection is opened, so the stored code is read
        ' only after that form has finished.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        Else
        End If
        Dim CodiceSblocco, SNHash As String
        Dim strSQL As String = "SELECT Sblocco FROM DatiSoftware"
        Dim comS As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim drS As OleDbDataReader = comS.ExecuteReader()
        drS.Read()
        CodiceSblocco = drS.Item(0)
        drS.Close()
        strSQL = "SELECT CodiceHD FROM DatiHardware"
        Dim comHD As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim drHD As OleDbDataReader = comHD.ExecuteReader()
        Dim SNHDB As String
        drHD.Read()
        SNHDB = drHD.Item(0)
        drHD.Close()
        SNHash = SNHDB
        SNHash = Replace(SNHash, "0", "AM")
        SNHash = Replace(SNHash, "1", "EC")
        SNHash = Replace(SNHash, "2", "ID")
        SNHash = Replace(SNHash, "3", "OF")
        SNHash = Replace(SNHash, "4", "UG")
        SNHash = Replace(SNHash, "5", "AK")
        SNHash = Replace(SNHash, "6", "EZ")
        SNHash = Replace(SNHash, "7", "IW")
        SNHash = Replace(SNHash, "8", "OP")
        SNHash = Replace(SNHash, "9", "UD")
        SNHash = Replace(SNHash, "-", "SX")
        ' An empty stored code closes the connection and returns without a message or any change
        ' to the menu item.
        If CodiceSblocco = "" Then
            CodiceSblocco = "000000000"
            objConnection.Close()
            Exit Sub
        Else
            If SNHash <> CodiceSblocco Then
                MsgBox("Codice Errato!")
                MsgBox("Per ottenere il codice di accesso," & Chr(13) & "contattare il fornitore" & Chr(13) & "al numero telefonico : " & numtel)
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If
                ' controllaSECliente opens objConnection itself when it is closed, so the close
                ' just above does not stop it from reading.
                controllaSECliente()
            Else
                MsgBox("Codice Corretto." & Chr(13) & "Demo sbloccata!")
                ' The single ? takes CodiceSblocco, which here already equals SNHash. Licenza is
                ' set to -2 on the ID 0 row, as in controlloSecutityDEMO.
                strSQL = "UPDATE DatiSoftware SET Sblocco=? , Licenza=-2 WHERE ID=0"
                Dim comS3 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
                comS3.Parameters.AddWithValue("@Sblocco", CodiceSblocco)
                Dim adaS3 As OleDbDataAdapter = comS3.ExecuteScalar()
                Principale.ToolStripMenuItem57.Enabled = False
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                Else
                End If
                ' The menu state is derived again from the database rather than trusted from the
                ' line above, so both paths end with the same rule applied.
                controllaSECliente()
            End If
        End If

ErrorMsg:

        ' Errors from any step, including the nested controllaSECliente call, are logged here only
        ' if that call did not already handle them itself.
        If Err.Number <> vbEmpty Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString() & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

End Class
