' Runs the startup checks for this form: it confirms the Access database file exists, ties the
' installation to the serial number of the C: volume, enforces a demo period and an activation
' code, and warns when the PC clock is behind the recorded operations. controlli runs ControlloDB
' first and runs controlloSecutityDEMO only while ReFunControlli is still 0. The shared flags
' ReFunControlli, ChiusuraForzata and NoCod record, next to each Close, why the form was shut. All
' database work goes through the shared objConnection, which each routine opens if it is closed.
' The activation code compared with DatiSoftware.Sblocco is built by replacing every digit and
' minus sign of the DatiHardware code with a fixed two-letter pair, and assegnaDatiHardware is
' what writes that hardware code.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel
Imports IMAPI_CDBurner

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 only when the C: serial equals the hard-coded value and the user answers Yes. While
    ''' it is 1, the hardware, database-damage and demo checks are passed over, and any stored code
    ''' is accepted at activation. Because it is a field, the value persists between calls until
    ''' that same prompt is answered No.
    ''' </summary>
    Private ProcederePCIFCS As Integer
    ''' <summary>
    ''' Win32 GetVolumeInformation. The two string buffers must already hold enough characters
    ''' (callers pass 255 spaces) to receive the volume and file-system names. The volume serial
    ''' comes back through lpVolumeSerialNumber as a signed 32-bit value, so it can be negative.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetVolumeInformation")> Friend Shared Function GetVolumeInformation( _
          ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, _
          ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, _
          ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, _
          ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Succeeds silently when Database.mdb is next to the executable. If the file is missing, it
    ''' shows error 5059, sets both ReFunControlli and ChiusuraForzata to 1 and closes the form,
    ''' which makes controlli skip the security check.
    ''' </summary>
    Private Sub ControlloDB()
        On Error GoTo Errore

        If Not File.Exists(Application.StartupPath & "\Database.mdb") Then
            MsgBox("ERRORE 5059" & vbCr & "Contattare il fornitore al numero : " & numtel & vbCr & _
                   "per richiedere assistenza tecnica.")
            ReFunControlli = 1
            ChiusuraForzata = 1
            Close()
        Else
            ' Resetting the attributes to Normal clears flags such as read-only that would block
            ' writes to the database.
            File.SetAttributes(Application.StartupPath & "\Database.mdb", FileAttributes.Normal)
        End If

' This label is reached both by falling through and on error. On the normal path Err.Number is 0,
' so nothing is shown or logged. On error, a line holding day/month/year, hour:minute, the error
' number and the description is appended to Error.log.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs only after ControlloDB has passed. It reads the C: serial, handles the first run,
    ''' compares the two stored hardware codes, checks operation dates against the install date, and
    ''' then either lets the demo continue, accepts the activation code, or closes the form. Each
    ''' blocking branch closes the connection and sets flags before Close.
    ''' </summary>
    Private Sub controlloSecutityDEMO()
        On Error GoTo Errore
        '--------------------------------------
        Dim esito As Integer
        Dim cmd, cmd2, cmd3, cmd4, cmd6, cmd7 As OleDbCommand
        Dim rs, rs3, rs4, rs7 As OleDbDataReader
        '-------------------------------------

        '-----------------------------------------------
        'RILEVO IL NUMERO DI SERIE DEL DISCO C
        '-----------------------------------------------
        Dim Aa As Integer = 0
        Dim MES As String = Space(255)
        Dim Passato As String = Space(255)
        Dim NomeDrive As String = "C:\"
        Dim serialNumber As Integer = 0
        Dim maximumcomponentlength As Integer = 0
        ' serialNumber receives the C: volume serial. A negative serial turns into text with a
        ' leading minus sign, which is why the encoding below also maps "-".
        esito = GetVolumeInformation(NomeDrive, MES, 255, serialNumber, maximumcomponentlength, Aa, Passato, 255)
        '-----------------------------------


        Dim cmds As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmds.Connection = objConnection

        ' A count of zero rows in DatiSoftware marks the first run of the program.
        Dim s As String = "SELECT count(*) FROM DatiSoftware"
        cmd = New OleDbCommand(s, objConnection)
        rs = cmd.ExecuteReader
        rs.Read()
        Dim NumTrov As Integer = rs.Item(0)
        rs.Close()

        '-----------------------------
        '-----------------------------
        'RIEMPIMENTO ISTANTI DI AVVIO PROGRAMMA E SOTTOPOSTI A CONTROLLO
        '-----------------------------
        '-----------------------------

        Dim CodHD As String
        ' On the first run it records the install date, the current serial as CodiceHD, Sblocco as
        ' '0000000000' and Licenza as -1, then returns without any further check, so the first
        ' start always proceeds in demo mode.
        If NumTrov = 0 Then
            '------------------MI SALVO GLI HD INSTALLAZIONE DEL PROGRAMMA
            Dim r0 As Date = Date.Now
            s = "INSERT INTO DatiSoftware (ID,DataInstall,CodiceHD,Sblocco,Licenza) VALUES (0,?,?,'0000000000',-1)"
            Dim cmd0 As OleDbCommand
            cmd0 = New OleDbCommand(s, objConnection)
            ' CStr of the date-only value produces a string in the current culture's date format,
            ' and Access stores that string.
            cmd0.Parameters.AddWithValue("@DataInstall", CStr(r0.Date))
            cmd0.Parameters.AddWithValue("@CodiceHD", CStr(serialNumber))
            Dim rs0 As OleDbDataAdapter
            rs0 = cmd0.ExecuteScalar
            objConnection.Close()
            Exit Sub
            '------------------FINE MI SALVO GLI HD INSTALLAZIONE DEL PROGRAMMA

        Else

            '------------------RILEVO IL CODICE DI RICONOSCIMENTO DAL DB DEL VS PC
            s = "SELECT CodiceHD FROM DatiSoftware"
            cmd2 = New OleDbCommand(s, objConnection)
            rs = cmd2.ExecuteReader
            rs.Read()
            Dim CodDb As String = rs.Item(0)
            rs.Close()
            '------------------FINE RILEVO IL CODICE DI RICONOSCIMENTO DAL DB DEL VS PC

            '-----------------------------------------------------------------------------------------------
            'LOGICA DI SBLOCCO APPLICAZIONE PER INCOMPATIBILITA' DI CHIAVE HARDWARE
            '-----------------------------------------------------------------------------------------------

            '------------------RILEVO IL CODICE DI RICONOSCIMENTO DAL DB DEL VS PC
            s = "SELECT CodiceHD FROM DatiHardware"
            cmd3 = New OleDbCommand(s, objConnection)
            rs3 = cmd3.ExecuteReader
            rs3.Read()
            CodHD = rs3.Item(0)
            rs3.Close()
            '------------------FINE RILEVO IL CODICE DI RICONOSCIMENTO DAL DB DEL VS PC
            If serialNumber = "543888983" Then
                If MsgBox("PC non coerente, procedere cmq?", vbYesNo) = vbYes Then
                    ProcederePCIFCS = 1
                Else
                    ProcederePCIFCS = 0
                End If
            End If
            ' Without the override, the code saved at install must equal the code in DatiHardware.
            ' For example, install "123" against hardware "456" sets ReFunControlli to 1, closes
            ' the form and returns.
            If Not CodDb = CodHD And ProcederePCIFCS = 0 Then
                MsgBox("Rilevata incompatibilità Hardware." & vbCr & "Contattare il fornitore al numero : " & numtel)

                ReFunControlli = 1

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                ChiusuraForzata = 1
                Me.Close()
                Exit Sub


            End If

        End If

        '-----------------------------------------------------------------------------------------------
        'END LOGICA DI SBLOCCO APPLICAZIONE PER INCOMPATIBILITA' DI CHIAVE HARDWARE
        '-----------------------------------------------------------------------------------------------

        '-----------------------------------------------
        'CONTROLLO CHE NON SI SIANO PERSE RIGHE DEL MIO DB (AI MIEI FINI NON DEVO FARE DISAPPERE LE FATTURE E LE OPERAZIONI ESEGUITE DAL VS PC, IL CLIENTE DEVE RIENTRARE IN POSSESSO DEL SW E PROSEGUIRE NEL LAVORO)
        '-----------------------------------------------
        s = "SELECT Count(*) FROM Operazioni"
        cmd6 = New OleDbCommand(s, objConnection)
        rs = cmd6.ExecuteReader
        rs.Read()
        Dim NumTrovOp As Integer = rs.Item(0)
        rs.Close()
        If NumTrovOp > 0 Then
            s = "SELECT DataInstall FROM DatiSoftware"

            cmd7 = New OleDbCommand(s, objConnection)
            rs7 = cmd7.ExecuteReader
            rs7.Read()
            Dim DaCal9 As Date = rs7.Item(0)
            rs7.Close()
            '------------------FINE RILEVO ISTANTE DI AVVIO PROGRAMMA E SOTTOPOSTO A CONTROLLO DELL'HD DB

            s = "SELECT Data FROM Operazioni ORDER BY Data"
            Dim cmd10 As New OleDbCommand(s, objConnection)
            Dim rs10 As OleDbDataReader = cmd10.ExecuteReader
            rs10.Read()
            Dim DataTrovFat As Date = rs10.Item(0)
            rs10.Close()
            If DataTrovFat.Date < DaCal9.Date And ProcederePCIFCS = 0 Then
                MsgBox("Rilevato un grave danneggiamento del DataBase." & vbCr & "Contattare il fornitore al numero : " & numtel)

                ReFunControlli = 1

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                ChiusuraForzata = 1
                Me.Close()
                Exit Sub

            End If
        End If



        '------------------RILEVO ISTANTE DI AVVIO PROGRAMMA E SOTTOPOSTO A CONTROLLO DELL'HD DB

        s = "SELECT DataInstall FROM DatiSoftware"
        Dim cmd5 As OleDbCommand
        Dim rs2 As OleDbDataReader
        Dim DataInstall As Date
        cmd5 = New OleDbCommand(s, objConnection)
        rs2 = cmd5.ExecuteReader
        rs2.Read()
        DataInstall = rs2.Item(0)
        rs2.Close()
        Dim DataAttuale As DateTime = Date.Now
        ' DataInstall holds only a date, so subtracting it from today's date gives whole days. For
        ' example, an install 30 days ago gives ds.Days = 30.
        Dim ds As TimeSpan = DataAttuale.Date.Subtract(DataInstall)


        'Fine DataProva
        'ESAMINO SE LICENZA IN POSSESSO
        s = "SELECT Sblocco FROM DatiSoftware"
        Dim cmd56 As OleDbCommand
        Dim rs56 As OleDbDataReader
        Dim Sblocco As String
        cmd56 = New OleDbCommand(s, objConnection)
        rs56 = cmd56.ExecuteReader
        rs56.Read()
        Sblocco = rs56.Item(0)
        rs56.Close()


        ' The code is encoded digit by digit into letter pairs (0→AM … 9→UD) and "-" becomes SX,
        ' so "-12" becomes "SXECID". None of the pairs contains a digit or "-", so running the
        ' Replace calls one after another never re-encodes earlier output.
        Dim codice As String
        codice = CodHD
        codice = Replace(codice, "0", "AM")
        codice = Replace(codice, "1", "EC")
        codice = Replace(codice, "2", "ID")
        codice = Replace(codice, "3", "OF")
        codice = Replace(codice, "4", "UG")
        codice = Replace(codice, "5", "AK")
        codice = Replace(codice, "6", "EZ")
        codice = Replace(codice, "7", "IW")
        codice = Replace(codice, "8", "OP")
        codice = Replace(codice, "9", "UD")
        codice = Replace(codice, "-", "SX")

        ' The placeholder "0" is widened to nine zeros. It still contains digits, so it can never
        ' equal an encoded code, which is made only of letters.
        If Sblocco = "0" Then Sblocco = "000000000"
        Dim Sblocco2 As String
        ' Demo mode applies when fewer than GiorniDemo days have passed, the code does not match,
        ' and there is no override. With GiorniDemo = 30 and ds.Days = 25, the warning shows 5
        ' days left; at ds.Days = 15 no warning appears.
        If ds.Days < GiorniDemo And Not Sblocco = codice And ProcederePCIFCS = 0 Then
            ProgrammaDEMO = "SI"
            TextBoxDEMO.Text = "1"
            If ds.Days > (GiorniDemo - 10) Then
                MsgBox("La versione Demo si bloccherà tra giorni  " _
                  & (GiorniDemo - ds.Days) & vbCr & "Per acquistare il prodotto contattare il fornitore al numero : " & numtelTEC & " o " & numtel)
            End If

            ' Demo users cannot reach module activation. The method returns here with the
            ' connection closed.
            AttivazioneModuliToolStripMenuItem.Enabled = False
            objConnection.Close()
            Exit Sub
        Else
            TextBoxDEMO.Text = "0"
            s = "SELECT Sblocco FROM DatiSoftware"
            Dim cmd8 As OleDbCommand
            Dim rs8 As OleDbDataReader
            cmd8 = New OleDbCommand(s, objConnection)
            rs8 = cmd8.ExecuteReader
            rs8.Read()
            Sblocco2 = rs8.Item(0)
            rs8.Close()

            codice = CodHD
            codice = Replace(codice, "0", "AM")
            codice = Replace(codice, "1", "EC")
            codice = Replace(codice, "2", "ID")
            codice = Replace(codice, "3", "OF")
            codice = Replace(codice, "4", "UG")
            codice = Replace(codice, "5", "AK")
            codice = Replace(codice, "6", "EZ")
            codice = Replace(codice, "7", "IW")
            codice = Replace(codice, "8", "OP")
            codice = Replace(codice, "9", "UD")
            codice = Replace(codice, "-", "SX")

            If Sblocco2 = "0" Then Sblocco2 = "000000000"
            ' A mismatch here means the demo has expired without a valid code. The user must
            ' either have a code or the form closes.
            If Not codice = Sblocco2 Then
                If MsgBox("Richiesto codice di attivazione valido." & vbCr & "Si dispone del codice d'attivazione?", vbYesNo) = vbYes Then
                    ' The connection is closed while InsSbloccoDEMO is shown and reopened
                    ' afterwards, so that Sblocco is read again from the database.
                    objConnection.Close()
                    InsSbloccoDEMO.MdiParent = Me
                    InsSbloccoDEMO.Show()
                    InsSbloccoDEMO.Close()
                    objConnection.Open()
                    s = "SELECT Sblocco FROM DatiSoftware"
                    Dim cmd9 As OleDbCommand
                    Dim rs9 As OleDbDataReader
                    Dim Sblocco3 As String
                    cmd9 = New OleDbCommand(s, objConnection)
                    rs9 = cmd9.ExecuteReader
                    rs9.Read()
                    Sblocco3 = rs9.Item(0)
                    rs9.Close()
                    ' When the reread value matches the encoded code, or the override is set,
                    ' Licenza becomes -2 on row ID 0 and ToolStripMenuItem57 is disabled.
                    If Sblocco3 = codice Or ProcederePCIFCS = 1 Then
                        MsgBox("Codice Corretto." & vbCr & "Demo sbloccata!")
                        s = "UPDATE DatiSoftware SET Licenza=-2 WHERE ID=0"
                        Dim cmd13 As New OleDbCommand(s, objConnection)
                        Dim rs13 As OleDbDataAdapter
                        rs13 = cmd13.ExecuteScalar
                        ToolStripMenuItem57.Enabled = False
                    Else
                        MsgBox("Codice Errato")
                        ToolStripMenuItem57.Enabled = True
                        If objConnection.State = ConnectionState.Open Then
                            objConnection.Close()
                        End If

                        ChiusuraForzata = 1
                        Me.Close()
                        Exit Sub
                    End If


                Else
                    MsgBox("Per ottenere il codice di accesso," & vbCr & "contattare il fornitore" & vbCr & "al numero telefonico : " & numtel)
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If


                    NoCod = 1
                    Me.Close()
                    Exit Sub
                End If

            End If


        End If

        ' Only the local variable is overwritten with the encoded form. The DatiHardware row is
        ' left unchanged.
        CodHD = codice

        s = "SELECT DataInstall FROM DatiSoftware"
        Dim cmd55 As OleDbCommand
        Dim rs55 As OleDbDataReader
        Dim DataInstall2 As Date
        cmd55 = New OleDbCommand(s, objConnection)
        rs55 = cmd55.ExecuteReader
        rs55.Read()
        DataInstall2 = rs55.Item(0)
        rs55.Close()
        DataAttuale = Date.Now
        ds = DataAttuale.Date.Subtract(DataInstall2)
        'Fine DataProva
        If ds.Days < GiorniDemo And Not Sblocco2 = codice And ProcederePCIFCS = 0 Then

            If ds.Days > (GiorniDemo - 10) Then
                MsgBox("La versione Demo si bloccherà tra giorni  " _
                  & (GiorniDemo - ds.Days) & vbCr & "Per acquistare il prodotto contattare il fornitore al numero : " & numtel)
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            AttivazioneModuliToolStripMenuItem.Enabled = False
            ToolStripMenuItem57.Enabled = False
            Exit Sub
        Else
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If


Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns True only when DatiSoftware has rows and Sblocco equals the encoded DatiHardware
    ''' code. An empty table returns False. The function is untyped, so on error the handler logs
    ''' the problem and the function returns Nothing.
    ''' </summary>
    Function controlloDEMO()
        On Error GoTo Errore
        'Attivo connessione 
        Dim cmd As OleDbCommand
        Dim cmdr As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmdr.Connection = objConnection

        Dim s As String = "SELECT Count(*) FROM DatiSoftware"
        cmd = New OleDbCommand(s, objConnection)
        Dim rs As OleDbDataReader = cmd.ExecuteReader
        rs.Read()
        ' Numtrov is late-bound, so the comparison with 0 below is resolved at run time.
        Dim Numtrov = rs.Item(0)
        rs.Close()
        If Numtrov > 0 Then
            s = "SELECT Sblocco FROM DatiSoftware"
            Dim cmd6 As New OleDbCommand(s, objConnection)
            Dim rs6 As OleDbDataReader = cmd6.ExecuteReader
            rs6.Read()
            Dim Sblocco As String = rs6.Item(0)
            rs6.Close()

            s = "SELECT CodiceHD FROM DatiHardware"
            Dim cmd5 As New OleDbCommand(s, objConnection)
            Dim rs5 As OleDbDataReader = cmd5.ExecuteReader
            rs5.Read()
            Dim Codice As String = rs5.Item(0)
            rs5.Close()


            Dim codice2 As String
            codice2 = Codice
            codice2 = Replace(codice2, "0", "AM")
            codice2 = Replace(codice2, "1", "EC")
            codice2 = Replace(codice2, "2", "ID")
            codice2 = Replace(codice2, "3", "OF")
            codice2 = Replace(codice2, "4", "UG")
            codice2 = Replace(codice2, "5", "AK")
            codice2 = Replace(codice2, "6", "EZ")
            codice2 = Replace(codice2, "7", "IW")
            codice2 = Replace(codice2, "8", "OP")
            codice2 = Replace(codice2, "9", "UD")
            codice2 = Replace(codice2, "-", "SX")

            ' Unlike controlloSecutityDEMO, this function widens an empty Sblocco rather than "0".
            ' The result still never matches, because an encoded code contains only letters.
            If Sblocco = "" Then Sblocco = "000000000"
            If Not codice2 = Sblocco Then
                Return False
            Else
                Return True
            End If

        Else
            Return False
        End If

Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Function
    End Function



    ''' <summary>
    ''' Controlli eseguiti prima di aprire ogni funzione: database presente (ControlloDB) e
    ''' sicurezza/licenza (controlloSecutityDEMO). Restituisce ReFunControlli: 0 = tutto regolare.
    ''' Chi chiama rimette ReFunControlli a 0 dopo l'uso; un permesso negato da ControlloPermesso,
    ''' chiamato prima, resta valido fino ad allora.
    ''' </summary>
    Function controlli() As Integer
        ' ControlloDB may already close the form. The security check is also skipped when
        ' ReFunControlli is non-zero on entry, which happens when a caller has not reset it.
        ControlloDB()
        If ReFunControlli = 0 Then controlloSecutityDEMO()
        Return ReFunControlli
    End Function

    ''' <summary>
    ''' Warns when the newest operation in Operazioni is dated after today, which suggests the PC
    ''' clock is wrong. With no rows, reading reader(0) raises an error that is logged by the
    ''' handler.
    ''' </summary>
    Private Sub controllodataPC()
        On Error GoTo err_Renamed
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String = "SELECT Data,ID FROM Operazioni ORDER BY Data DESC"
        Dim Comand As New OleDbCommand(Sql, objConnection)
        Dim reader As OleDbDataReader = Comand.ExecuteReader
        reader.Read()
        Dim Data As Date = reader(0)
        Dim ID As Integer = reader(1)
        reader.Close()
        ' Date.Today is midnight, so an operation stamped later today with a time also triggers
        ' the warning. For example, an operation on day 15 when today is day 10 always triggers
        ' it.
        If Data > Date.Today Then
            MsgBox("ATTENZIONE!!!" & vbCr & "La data impostata sul computer in uso potrebbe non essere corretta." & vbCr & Date.Today & vbCr & "Si prega di controllare al fine di evitare errori.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' On the normal path Err.Number is 0, so the Else branch exits without logging.
err_Renamed:
        If Err.Number Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
            & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
            & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Stores the current C: volume serial as text in DatiHardware row ID 0. This is the value that
    ''' controlloSecutityDEMO compares with the install code and encodes into the activation code.
    ''' </summary>
    Private Sub assegnaDatiHardware()
        On Error GoTo Err_Renamed
        Dim sSysInfo As String
        Dim VolumeSerialNo As Integer
        Dim count As Integer
        Dim reader As OleDbDataReader
        Dim Comand As OleDbCommand
        Dim stringa As String
        Dim sVolName As String = Space(255)
        sSysInfo = Space(255)
        Dim RetVal As Integer = GetVolumeInformation("C:\", sVolName, 255, VolumeSerialNo, 0, 0, sSysInfo, 255)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        stringa = "SELECT count(*) FROM DatiHardware"
        Comand = New OleDbCommand(stringa, objConnection)
        reader = Comand.ExecuteReader
        reader.Read()
        count = reader(0)
        reader.Close()
        ' An empty table gets row ID 0 inserted; otherwise only row ID 0 is updated, whatever
        ' other rows exist.
        If count = 0 Then
            stringa = "INSERT INTO DatiHardware (ID,CodiceHD) VALUES (0,?)"
            Dim Comand2 As New OleDbCommand(stringa, objConnection)
            Comand2.Parameters.AddWithValue("?", CStr(VolumeSerialNo))
            Dim adapter2 As OleDbDataAdapter = Comand2.ExecuteScalar
        Else
            stringa = "UPDATE DatiHardware SET CodiceHD=? WHERE ID = 0"
            Dim Comand3 As New OleDbCommand(stringa, objConnection)
            Comand3.Parameters.AddWithValue("?", CStr(VolumeSerialNo))
            Dim adapter3 As OleDbDataAdapter = Comand3.ExecuteScalar
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_Renamed:
        If Err.Number Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString _
            & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
            & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
End Class
