' Runs startup checks for the ImportDB form against an Access database reached through the shared
' objConnection. One routine warns when the newest date in Operazioni is later than the computer's
' date. Another stores the C: volume serial number in row ID 0 of DatiHardware. A third confirms
' Database.mdb exists in the startup folder before enabling menu items on Principale. The two
' database routines open objConnection only if it is closed and close it again on the normal path.
' Errors jump to TrattaErrore, which shows a message and appends a line to Error.log in the
' startup folder.
Imports System.IO
Imports System.Net.Mail
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class ImportDB
    Inherits Form

    ''' <summary>
    ''' Warns when the newest stored operation is dated after Date.Today, which suggests the
    ''' computer clock is behind. For example, a record dated two days after today triggers the
    ''' warning.
    ''' </summary>
    Private Sub controllodataPC()
        On Error GoTo TrattaErrore
        Dim xCMD As OleDbCommand
        Dim xDR As OleDbDataReader
        Dim strsql As String
        Dim DataPC As Date
        Dim MaxIDOperazione As Integer
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Sorting by Data descending puts the newest row first, so the single Read gets the latest
        ' date; MaxIDOperazione takes that row's ID, not necessarily the highest ID.
        strsql = "SELECT Data,ID FROM Operazioni ORDER BY Data DESC"
        xCMD = New OleDbCommand(strsql, objConnection)
        xDR = xCMD.ExecuteReader
        ' If Operazioni is empty, Read returns False and reading xDR(0) raises an error, sending
        ' control to TrattaErrore.
        xDR.Read()
        DataPC = xDR(0)
        MaxIDOperazione = xDR(1)
        xDR.Close()
        If DataPC > Date.Today Then
            MsgBox("ATTENZIONE!!!" & vbCr & "La data impostata sul computer in uso potrebbe non essere corretta." & vbCr & Date.Today & vbCr & "Si prega di controllare al fine di evitare errori.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo uscita
TrattaErrore:
        If Err.Number <> 0 Then
            ' Closes the reader before the connection, and only if it was opened and is still
            ' open.
            If Not xDR Is Nothing AndAlso Not xDR.IsClosed Then xDR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line holds day/month/year, hour:minute, the error number and its
            ' description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
uscita:
    End Sub
    ''' <summary>
    ''' Saves the C: drive's volume serial number as the single hardware code kept at ID 0 of
    ''' DatiHardware.
    ''' </summary>
    Private Sub assegnaDatiHardware()
        On Error GoTo TrattaErrore
        Dim sVolNom As String
        Dim iVolFlags As Integer
        Dim retcode As Integer
        Dim iVolSno As Integer
        Dim iVolCmp As Integer
        Dim sVolFSn As String
        sVolNom = Space$(255)
        sVolFSn = Space$(255)
        ' GetVolumeInformation puts the volume serial in iVolSno; the two 255-character buffers
        ' receive the volume name and file system name, which are not used here.
        retcode = GetVolumeInformation("C:\", sVolNom, 255, iVolSno, iVolCmp, iVolFlags, sVolFSn, 255)
        Dim cmd As New OleDbCommand
        Dim bloccomando As OleDbCommand
        Dim DR As OleDbDataReader
        Dim strsql As String
        Dim NumAliq As Integer
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection
        ' The row count picks the statement. With zero rows, row ID 0 is inserted; with any rows,
        ' only the row with ID 0 is updated.
        strsql = "SELECT count(*) FROM DatiHardware"
        bloccomando = New OleDbCommand(strsql, objConnection)
        DR = bloccomando.ExecuteReader
        DR.Read()
        NumAliq = DR(0)
        DR.Close()
        If NumAliq = 0 Then
            strsql = "INSERT INTO DatiHardware (ID,CodiceHD) VALUES (0,'" & iVolSno & "')"
            Dim bloccomando2 As OleDbCommand
            Dim DA As OleDbDataAdapter
            bloccomando2 = New OleDbCommand(strsql, objConnection)
            DA = bloccomando2.ExecuteScalar()
        Else
            strsql = "UPDATE DatiHardware SET CodiceHD=" & iVolSno & " WHERE ID = 0"
            Dim bloccomando2 As OleDbCommand
            Dim DA As OleDbDataAdapter
            bloccomando2 = New OleDbCommand(strsql, objConnection)
            DA = bloccomando2.ExecuteScalar()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo uscita
TrattaErrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
uscita:
    End Sub
    ''' <summary>
    ''' Stops the form when Database.mdb is absent and otherwise enables the database-related menu
    ''' items.
    ''' </summary>
    Private Sub ControlloDB()
        On Error GoTo TrattaErrore
        If Not File.Exists(Application.StartupPath & "\Database.mdb") Then
            ' On a missing file, shows a support message with numtel and closes this form, leaving
            ' the menu items unchanged.
            MsgBox("ERRORE 5059" & vbCr & "Contattare il fornitore al numero : " & numtel & vbCr & "per richiedere assistenza tecnica.")
            Me.Close()
            GoTo uscita
        Else
            Principale.ToolStripMenuItem26.Enabled = True
            Principale.ToolStripMenuItem25.Enabled = True
            Principale.ToolStripMenuItem24.Enabled = True
            Principale.ToolStripMenuItem28.Enabled = True
            Principale.EsportaToolStripMenuItem.Enabled = True
            ' Setting the attributes to Normal clears flags such as ReadOnly, so the database file
            ' can be written.
            File.SetAttributes(Application.StartupPath & "\Database.mdb", FileAttributes.Normal)
        End If
        GoTo uscita
TrattaErrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
uscita:
    End Sub
End Class
