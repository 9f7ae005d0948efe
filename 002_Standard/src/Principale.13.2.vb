Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.DateTime
Imports System.Drawing.Image
Imports MySql.Data.MySqlClient
Imports IMAPI_CDBurner
Imports System.Web.Mail
Imports System.Security.Permissions.FileIOPermissionAccess
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the form background from the Table19 row whose CODICE is 'Sfondo'. Whenever that row or
    ''' its image file is missing, the built-in picture in ArcImg.PictureBox8 is used.
    ''' </summary>
    Private Sub ControlloSfondo()
        On Error GoTo Errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL1 As String
        Dim Risult1

        ' The count runs first so that the second reader is only read when a matching row exists.
        sSQL1 = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
        Dim objCmd1 As New OleDbCommand(sSQL1, objConnection)

        Dim MyReader1 As OleDbDataReader = objCmd1.ExecuteReader

        MyReader1.Read()

        Risult1 = MyReader1(0)

        MyReader1.Close()

        If Risult1 > 0 Then
            Dim estensionejpg As String
            Dim campo2 As String

            sSQL1 = "SELECT CampoA1,CampoA2 FROM Table19 WHERE CODICE='Sfondo'"
            Dim objCmd2 As New OleDbCommand(sSQL1, objConnection)

            Dim MyReader2 As OleDbDataReader = objCmd2.ExecuteReader

            MyReader2.Read()
            campo2 = MyReader2(0)
            estensionejpg = MyReader2(1)
            MyReader2.Close()
            ' "SfondoBase" in CampoA1 selects the built-in picture. Any other value means a custom
            ' file.
            If campo2 = "SfondoBase" Then

                Me.BackgroundImage = ArcImg.PictureBox8.Image
            Else
                ' The custom image must be named Sfondo with the extension stored in CampoA2, and
                ' placed in the program's startup folder.
                If File.Exists(Application.StartupPath & "\" & "Sfondo" & "." & estensionejpg) = True Then

                    ArcImg.PictureBox9.Load(Application.StartupPath & "\" & "Sfondo" & "." & estensionejpg)

                    Me.BackgroundImage = ArcImg.PictureBox9.Image
                Else
                    Me.BackgroundImage = ArcImg.PictureBox8.Image
                End If
            End If
        Else
            Me.BackgroundImage = ArcImg.PictureBox8.Image
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
Errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The final True argument appends to Error.log instead of overwriting it.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\" & "Error" & ".log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf, True)
        End If
    End Sub

    ''' <summary>
    ''' Formats an amount with a decimal comma and at least two decimals. With a culture that writes
    ''' a decimal comma, 12.5 gives "12,5" and becomes "12,50", and 12 becomes "12,00". Three or
    ''' more decimals are left as they are.
    ''' </summary>
    Public Function ControlloDecimali(ByVal Cifra) As String
        Dim Differenza As String

        Differenza = Cifra.ToString.Replace(".", ",")

        ' The comma test and the padding both work on the converted copy.
        If Differenza.Contains(",") Then
            ' A comma in second-to-last place means exactly one decimal digit.
            If Differenza(Differenza.Length - 2) = "," Then
                Differenza = Differenza + "0"
            End If
        Else
            Differenza = Differenza + ",00"
        End If
        ControlloDecimali = Differenza
    End Function

    ''' <summary>
    ''' Runs each table check in this fixed order. Each step opens and closes its own connection. An
    ''' exception escaping one step stops all the steps after it.
    ''' </summary>
    Public Sub AggiornaDBINTERNET()
        iTabFidelity() '30 01 2015 firenze
        iTab21Punti() '30 01 2015 firenze
        iTabLentineScheda() 'aggiornamento internet database 31 01 2015 firenze
        iTabFatture() 'aggiornamento internet database 31 01 2015 firenze
        iTabScadenzario() 'aggiornamento internet database 31 01 2015 firenze
        iTabVisite() 'aggiornamento internet database 31 01 2015 firenze
        iTabFornitori() 'aggiornamento internet database 31 01 2015 firenze
        iTabOrdinazioni() 'aggiornamento internet database 31 01 2015 firenze
        iTabFattureR() 'aggiornamento internet database 31 01 2015 firenze
        iTabFattureR2() 'aggiornamento internet database 12 02 2015 firenze
        iTabFattureR3() 'aggiornamento internet database 12 02 2015 firenze
        iTabRicFisc() 'aggiornamento internet database 12 02 2015 firenze
        iTabReteOnLine() 'aggiornamento internet database 12 02 2015 firenze
        iTabAGG() 'aggiornamento internet database 12 02 2015 firenze
        iTabAllarme() 'aggiornamento internet database 12 02 2015 firenze
        iTabNumeroV() 'aggiornamento internet database 12 02 2015 firenze
        iTabPrivacy() 'aggiornamento internet database 11 05 2015 firenze
        iTabVisiteTI() 'aggiornamento internet database 13 05 2015 firenze
        iTabFattPrez3() 'aggiornamento internet database 13 05 2015 firenze
        iTabTab03RF() 'aggiornamento S.M.S. Dicembre 2015 firenze
        iTab19Client() 'aggiornamento internet database 13 01 2016 firenze
        iTORVALIOOpzioni() 'aggiornamento internet database 13 01 2016 firenze
        iTabTab03RF2() 'aggiornamento internet database TAB03RF 12 05 2016 firenze
        iTabMaterialeDistinct() 'aggiornamento internet database TAB03RF 15 11 2016 firenze
        iTabCodaStampaCodBar() 'aggiornamento internet database TAB03RF 15 11 2016 firenze
        iTabStatCli() 'aggiornamento internet database TAB03RF 22 11 2016 firenze
        iTabMaterialeIVAconsigliata() 'aggiornamento internet database 21 01 2017 firenze
        iTabIvaFatture() 'aggiornamento internet database 31 01 2017 firenze
        iTabIvaFattureR() 'aggiornamento internet database 31 01 2017 firenze
        iTabIvaRicFisc() 'aggiornamento internet database 31 01 2017 firenze
        iTabIvaOrdinazioni() 'aggiornamento internet database 31 01 2017 firenze
        iTabIvaPreventivi() 'aggiornamento internet database 31 01 2017 firenze
        iTab19ModuloMOD2() 'aggiornamento internet database 31 01 2017 firenze
        iTabFatturaIvaPerCassa() 'aggiornamento internet database 26 06 2017 firenze
        iTabAGGxAGG() 'aggiornamento internet database 28 06 2017 firenze
        iTabAGGxListini() 'aggiornamento internet database 30 06 2017 firenze
        iTabPermessoListini() 'aggiornamento canguro 10 Luglio 2017 firenze
        iTabFattureMarchioCE() 'aggiornamento internet database 13 02 2018 FIRENZE
        iTabModPointFidelity() 'aggiornamento internet database 12 05 2018 FIRENZE
        iTabMercePeso() 'aggiornamento internet database 15 06 2018 FIRENZE
        iTabOrdinazioniconsegna() 'aggiornamento internet database 15 06 2018 FIRENZE
        iTabMerceOrdinata() 'aggiornamento internet database 19 06 2018 FIRENZE
        iTabMerceOrdinata2() 'aggiornamento internet database 19 06 2018 FIRENZE
        iTabMerceOrdinata3() 'aggiornamento internet database 19 06 2018 FIRENZE
        iTabContOrdinIDMerce() 'aggiornamento internet database 19 06 2018 FIRENZE
        iTabMercePrenotata() 'aggiornamento mysql 01 10 2018 FIRENZE
        iTabMercePrenotata2() 'aggiornamento mysql 01 10 2018 FIRENZE
        iTabStoricoListaVendite() 'aggiornamento mysql 03 11 2018 FIRENZE
        iTabOrdinazioniGiorniConsegna() 'aggiornamento mysql 07 11 2018 FIRENZE
        iTabPrimaVolta() 'aggiornamento mysql 22 11 2018 FIRENZE
        iTabAGGxyz() 'aggiornamento mysql 17 12 2018 FIRENZE
        iTabFtPa() 'aggiornamento mysql 02 04 2019 FIRENZE
        iTabDateListini() 'aggiornamento mysql 09 06 2019
        iTabBAdvisor() '9 Giugno 2019 firenze
    End Sub
    Private Sub iTabBAdvisor()
        Dim DbMySql As MySql.Data.MySqlClient.MySqlConnection
        ' Built from the connection text boxes on every call, so their current contents decide
        ' which server is updated. Connect Timeout is in seconds.
        DbMySql = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")

        Try

            If DbMySql.State = ConnectionState.Closed Then
                DbMySql.Open()
            End If
            Dim sql As String
            Dim Risultato
            ' Whether the table exists is judged by whether this count query succeeds. The count
            ' itself is not used.
            sql = "SELECT count(*) FROM BAdvisor"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, DbMySql)
            Dim MyReader2 As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
            MyReader2.Read()
            Risultato = MyReader2(0)

            MyReader2.Close()

            If DbMySql.State = ConnectionState.Open Then
                DbMySql.Close()
            End If
        Catch ex As Exception
            ' Any exception from the count probe lands here, including a failed connection or
            ' timeout, not only a missing table, and creation is then attempted. An exception
            ' thrown inside this block is not caught and reaches AggiornaDBINTERNET.
            If DbMySql.State = ConnectionState.Closed Then
                DbMySql.Open()
            End If
            Dim sql As String
            sql = "create table BAdvisor (ID int auto_increment primary key,Bsso text(255),BTot text(255),Bica text(255),Bino text(255),Boni text(255),Bita text(255),Brio text(255),Bunt text(255),Bnet text(255))"

            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, DbMySql)
            Dim MyReader As MySql.Data.MySqlClient.MySqlDataAdapter = cmd.ExecuteScalar



            ' The default row is inserted only right after the table is created, so later runs
            ' that find the table never add it again.
            sql = "INSERT INTO " & " BAdvisor (Bsso,BTot,Bica,Bino,Boni,Bita,Brio,Bunt,Bnet) VALUES (" & "'002','091','268','343','433','945','609','687','843'" & ")"
            Dim cmd4 As New MySql.Data.MySqlClient.MySqlCommand(sql, DbMySql)
            Dim MyReader4 As MySql.Data.MySqlClient.MySqlDataAdapter = cmd4.ExecuteScalar

            If DbMySql.State = ConnectionState.Open Then
                DbMySql.Close()
            End If
        Finally
            DbMySql.Dispose()
        End Try
    End Sub
    Private Sub iTabDateListini()

        Dim DbMySql As MySql.Data.MySqlClient.MySqlConnection
        DbMySql = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")

        Try

            If DbMySql.State = ConnectionState.Closed Then
                DbMySql.Open()
            End If
            Dim sql As String
            Dim Risultato
            sql = "SELECT count(*) FROM DateListini"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, DbMySql)
            Dim MyReader2 As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
            MyReader2.Read()
            Risultato = MyReader2(0)

            MyReader2.Close()

            If DbMySql.State = ConnectionState.Open Then
                DbMySql.Close()
            End If
        Catch ex As Exception
            ' As in iTabBAdvisor, any failure of the probe leads here. An exception raised here
            ' propagates to the caller.
            If DbMySql.State = ConnectionState.Closed Then
                DbMySql.Open()
            End If
            Dim sql As String
            ' Unlike BAdvisor, this table is created empty, with no default rows.
            sql = "create table DateListini (ID int auto_increment primary key, Listino text(255),Data text(255),UserNameListino text(255),PasswordListino text(255))"

            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, DbMySql)
            Dim MyReader As MySql.Data.MySqlClient.MySqlDataAdapter = cmd.ExecuteScalar
            If DbMySql.State = ConnectionState.Open Then
                DbMySql.Close()
            End If
        Finally
            DbMySql.Dispose()
        End Try
    End Sub

End Class
