' Refreshes supplier price lists kept in a database reached through OLE DB. A fixed-width supplier
' text file is parsed line by line into a staging table named after the supplier. A second routine
' copies such a staging table into the shared LISTINI table, after deleting that supplier's rows
' for the product lines being reloaded. A third routine records the current date for a price list
' in DateListini and shows it on the label tied to that list. Parsed values pass through
' class-level fields, and each routine opens its connection only when it finds it closed.
Imports System.Data.OleDb

Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the date for one price list: a count on Listino chooses between UPDATE and INSERT, so
    ''' a list name seen for the first time gets a new row with empty user name and password.
    ''' Me.DataOggi must hold at least eight characters laid out as year, month and day; for example
    ''' 12345678 is shown as (1234/56/78). A name not among the cases still writes the row but
    ''' changes no label.
    ''' </summary>
    Private Sub AggiornaData(ByVal Listino As String)
        Dim pCmd As OleDbCommand
        Dim pDR As OleDbDataReader
        Dim cntR As Int32

        Dim Query As String = ""
        ' The connection is opened here if needed but not closed in this method, so it stays open
        ' afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Query = "SELECT Count(*) FROM DateListini WHERE Listino=?"
        pCmd = New OleDbCommand(Query, objConnection)
        pCmd.Parameters.AddWithValue("@Listino", Listino)
        pDR = pCmd.ExecuteReader
        pDR.Read()
        cntR = pDR(0)
        pDR.Close()
        If cntR > 0 Then
            '************AGGIORNO
            Query = "UPDATE DateListini SET Data=? WHERE Listino=?"
            Dim objCmdLink As New OleDbCommand(Query, objConnection)
            objCmdLink.Parameters.AddWithValue("@Data", Me.DataOggi)
            objCmdLink.Parameters.AddWithValue("@Listino", Listino)
            Dim objDaLink As OleDbDataAdapter = objCmdLink.ExecuteScalar
        Else
            '*************INSERISCO
            Query = "INSERT INTO DateListini (Data,Listino,UserNameListino,PasswordListino) VALUES (?,?,'','')"
            Dim objCmdLink As New OleDbCommand(Query, objConnection)
            objCmdLink.Parameters.AddWithValue("@Data", Me.DataOggi)
            objCmdLink.Parameters.AddWithValue("@Listino", Listino)
            Dim objDaLink As OleDbDataAdapter = objCmdLink.ExecuteScalar
        End If
        ' Matching is on the exact string, so the caller's spelling must equal one of these cases
        ' for a label to change; each list has its own label.
        Select Case Listino
            Case "LuxOttica"
                Label4.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Safilo"
                Label7.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Marcolin"
                Label10.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Marchon"
                Label5.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Sover"
                Label12.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Derigo"
                Label14.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Polar"
                Label28.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Visibilia"
                Label24.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Allison"
                Label22.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "CibaVision"
                Label20.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "ItalianIndependent"
                Label42.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Inottica"
                Label40.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Polaroid"
                Label38.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Silhouette"
                Label36.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Vega"
                Label34.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Muller32"
                Label32.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Diesse"
                Label63.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "FromanGroup"
                Label30.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Oakley"
                Label82.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "LookOcchiali"
                Label74.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "SnobMilano"
                Label77.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
            Case "Kering"
                Label80.Text = "(" + Me.DataOggi.Substring(0, 4) + "/" + Me.DataOggi.Substring(4, 2) + "/" + Me.DataOggi.Substring(6, 2) + ")"
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the LuxOttica staging table from the fixed-width text file at PercorsoFile. The
    ''' table is emptied first, the first line is skipped as a header, and each later line becomes
    ''' at most one row. Reading stops at end of file or at the first line shorter than 10
    ''' characters, so anything after such a line is ignored. Parsed fields go through class-level
    ''' variables that Sostituisci also assigns.
    ''' </summary>
    Private Sub luxottica(ByVal PercorsoFile As Object)
        Dim Query As String = ""
        If objConnectionLOC.State = ConnectionState.Closed Then objConnectionLOC.Open()
        ' The delete runs before the file is opened, so a file that cannot be opened still leaves
        ' the table empty.
        Query = "DELETE * FROM LuxOttica"
        Dim objCmdLink As New OleDbCommand(Query, objConnectionLOC)
        Dim objDaLink As OleDbDataAdapter = objCmdLink.ExecuteScalar
        oRead = IO.File.OpenText(PercorsoFile)
        Try
        oRead.ReadLine()
        While oRead.Peek <> -1
            stringa = oRead.ReadLine()
            If stringa.Length < 10 Then
                Exit While
            End If
            ' Lines are fixed width and must reach at least 99 characters, the end of the selling
            ' price; a shorter one is passed over.
            If stringa.Length < 99 Then Continue While
            Linea = stringa.Substring(0, 3)
            ' The three-character prefix is mapped to a brand name; a prefix not listed is stored
            ' as the raw code, so 0XX stays 0XX.
            Select Case Linea
                Case "0AN"
                    Linea = "Arnette"
                Case "0BE"
                    Linea = "Burberry"
                Case "0BV"
                    Linea = "Bvlgari"
                Case "0CH"
                    Linea = "Chanel"
                Case "0DD"
                    Linea = "D&G"
                Case "0DG"
                    Linea = "Dolce&Gabbana"
                Case "0DK"
                    Linea = "DonnaKaran"
                Case "0LU"
                    Linea = "Luxottica"
                Case "0LC"
                    Linea = "Luxottica Titanium"
                Case "0LX"
                    Linea = "LX By Luxottica"
                Case "0BB"
                    Linea = "Rey Ban"
                Case "0VO"
                    Linea = "Vogue"
                Case "0VE"
                    Linea = "Versace"
                Case "0RJ"
                    Linea = "Ray Ban Juniors Sun"
                Case "0RX"
                    Linea = "Ray Ban Optical"
                Case "0RY"
                    Linea = "Ray Ban Juniors Optical"
                Case "0PO"
                    Linea = "Persol"
                Case "0FE"
                    Linea = "Salvatore Ferragamo"
                Case "0VR"
                    Linea = "Versus"
                Case "0MU"
                    Linea = "Miu Miu"
                Case "0PH"
                    Linea = "Polo"
                Case "0PR"
                    Linea = "Prada"
                Case "0PS"
                    Linea = "P r a d a"
                Case "0RA"
                    Linea = "Ralph"
                Case "0RL"
                    Linea = "Ralph Lauren"
                Case "0RB"
                    Linea = "Rey Ban Sun"
                Case "0SF"
                    Linea = "Sferoflex"
                Case "0TF"
                    Linea = "Tiffany & Co."
            End Select
            ' Offsets are zero-based: the model is characters 3 to 7 with trailing spaces removed,
            ' and the colour is characters 13 to 18.
            Modello = stringa.Substring(3, 5).TrimEnd(" "c)
            Calibro = stringa.Substring(9, 2)
            ' A size of 01 at offset 9 means the real size is read from offset 69, the same place
            ' the bridge is normally read from.
            If Calibro = "01" Then
                Calibro = stringa.Substring(69, 2)
            End If
            Colore = stringa.Substring(13, 6)
            ' The barcode is 13 characters from offset 19, so its length is always 13 and the
            ' length tests below always hold. CODEST reads 16 characters from the same offset, so
            ' it starts with the barcode.
            CODBAR = stringa.Substring(19, 13)
            ' For these four brands a leading zero is dropped, giving a 12-digit code. The test
            ' uses the mapped brand name, so changing a name in the Select Case above also changes
            ' which rows are trimmed.
            If Linea = "Persol" And CODBAR.Length = 13 And CODBAR.Substring(0, 1) = "0" Then
                CODBAR = CODBAR.Remove(0, 1)
            End If
            If Linea = "Ralph" And CODBAR.Length = 13 And CODBAR.Substring(0, 1) = "0" Then
                CODBAR = CODBAR.Remove(0, 1)
            End If
            If Linea = "Ralph Lauren" And CODBAR.Length = 13 And CODBAR.Substring(0, 1) = "0" Then
                CODBAR = CODBAR.Remove(0, 1)
            End If
            If Linea = "Polo" And CODBAR.Length = 13 And CODBAR.Substring(0, 1) = "0" Then
                CODBAR = CODBAR.Remove(0, 1)
            End If
            CODEST = stringa.Substring(19, 16)
            Tipologia = stringa.Substring(45, 5).TrimEnd(" "c)
            Calibro2 = stringa.Substring(67, 2)
            ' When offset 67 holds 01, the bridge is stored as 00, in line with the size rule
            ' above.
            If Calibro2 = "01" Then
                Ponte = "00"
            Else
                Ponte = stringa.Substring(69, 2)
            End If
            asta = stringa.Substring(71, 3)
            ' Prices are built with a comma as decimal separator: digits 012 at offset 86 and 50
            ' at offset 89 give 012,50. The selling price comes from offsets 94 and 97 in the same
            ' way.
            PrezzoA = stringa.Substring(86, 3) + "," + stringa.Substring(89, 2)
            PrezzoV = stringa.Substring(94, 3) + "," + stringa.Substring(97, 2)
            ' Rows whose barcode is not numeric are dropped. Values are written into the SQL text
            ' with single quotes doubled.
            If IsNumeric(CODBAR) Then
                Query = _
                    "INSERT INTO LuxOttica (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('" & CODBAR.Replace("'", "''") & "','" & Linea.Replace("'", "''") & "','" & _
                    Modello.Replace("'", "''") & "','" & Calibro.Replace("'", "''") & "','" & Ponte.Replace("'", "''") & "','" & asta.Replace("'", "''") & "','" & Colore.Replace("'", "''") & "','" & Tipologia.Replace("'", "''") & "','" & CODEST.Replace("'", "''") & "','" & PrezzoA.Replace("'", "''") & "','" & PrezzoV.Replace("'", "''") & "','LuxOttica')"
                Dim objCmdLink2 As New OleDbCommand(Query, objConnectionLOC)
                Dim objDaLink2 As OleDbDataAdapter = objCmdLink2.ExecuteScalar
            End If
        End While
        Finally
            ' Runs even if a line fails to parse, closing the file and the staging connection.
            oRead.Close()
            If Me.objConnectionLOC.State = ConnectionState.Open Then Me.objConnectionLOC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the staging table named by Marca, with hyphens removed, into LISTINI, setting
    ''' Fornitore to Marca unchanged. For Marca Foo-Bar, the table FooBar is read and its rows get
    ''' Fornitore Foo-Bar. Only the product lines present in the staging table are replaced, so a
    ''' supplier's lines absent from the new data stay in LISTINI.
    ''' </summary>
    Private Sub Sostituisci(ByVal Marca As String)
        If Me.objConnectionLOC.State = ConnectionState.Closed Then Me.objConnectionLOC.Open()
        Dim cmd As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim cmd2 As OleDbCommand
        Dim Dr2 As OleDbDataReader
        Dim NumeroLinee As Integer
        Dim stringaLinee As String
        Dim ContFilt As Integer

        ' The count of distinct lines sets how many rows the next loop reads.
        Dim Query As Object = "SELECT count(*) FROM (select distinct(Linea) FROM " + Marca.Replace("-", "") + ")"
        cmd2 = New OleDbCommand(Query, objConnectionLOC)
        Dr2 = cmd2.ExecuteReader
        Dr2.Read()
        ContFilt = Dr2(0)
        Dr2.Close()


        stringaLinee = ""
        Query = "select distinct(Linea) FROM " + Marca.Replace("-", "")
        cmd2 = New OleDbCommand(Query, objConnectionLOC)
        Dr2 = cmd2.ExecuteReader
        ' Builds a filter such as Linea='A' OR Linea='B', with quotes in line names doubled.
        For NumeroLinee = 0 To ContFilt - 1
            If NumeroLinee > 0 Then
                stringaLinee = stringaLinee + " OR "
            End If
            Dr2.Read()
            stringaLinee = stringaLinee + " Linea='" + Dr2(0).ToString.Replace("'", "''") + "'"
        Next
        Dr2.Close()

        Query = "SELECT count(*) FROM " + Marca.Replace("-", "")
        cmd = New OleDbCommand(Query, objConnectionLOC)
        Dr = cmd.ExecuteReader
        Dr.Read()
        ContFilt = Dr(0)
        Dr.Close()

        ' With an empty staging table the filter would be empty and AND () would not be valid SQL.
        ' In that case nothing is deleted or copied, and LISTINI is left as it was.
        If ContFilt > 0 Then
            Query = "DELETE FROM LISTINI WHERE Fornitore='" + Marca.Replace("'", "''") + "'  AND (" + stringaLinee + ")"
            Dim objCmdLink As New OleDbCommand(Query, objConnectionLOC)
            Dim objDaLink As OleDbDataAdapter = objCmdLink.ExecuteScalar

            Query = "SELECT * FROM " + Marca.Replace("-", "")
            cmd = New OleDbCommand(Query, objConnectionLOC)
            Dr = cmd.ExecuteReader
            ' Columns are read by position, 1 to 11, in the order of the INSERT list, so column 0
            ' is not copied. Each value is trimmed of spaces at both ends.
            For NumeroLinee = 0 To ContFilt - 1
                Dr.Read()
                CODBAR = Dr(1).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                Linea = Dr(2).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                Modello = Dr(3).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                Calibro = Dr(4).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                Ponte = Dr(5).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                asta = Dr(6).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                Colore = Dr(7).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                Tipologia = Dr(8).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                CODEST = Dr(9).ToString.TrimEnd(" "c).TrimStart(" "c).Replace("'", "''")
                PrezzoA = Dr(10).ToString.TrimEnd(" "c).TrimStart(" "c)
                PrezzoV = Dr(11).ToString.TrimEnd(" "c).TrimStart(" "c)
                Query = _
                    "INSERT INTO LISTINI (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('" & CODBAR & "','" & Linea & "','" & _
                    Modello & "','" & Calibro & "','" & Ponte & "','" & asta & "','" & Colore & "','" & Tipologia & "','" & CODEST & "','" & PrezzoA.Replace("'", "''") & "','" & PrezzoV.Replace("'", "''") & "','" & Marca.Replace("'", "''") & "')"
                Dim objCmdLink2 As New OleDbCommand(Query, objConnectionLOC)
                Dim objDaLink2 As OleDbDataAdapter = objCmdLink2.ExecuteScalar
            Next

            Dr.Close()
        End If
        ' Closes the staging connection, which the method opened at its start if it was closed.
        If Me.objConnectionLOC.State = ConnectionState.Open Then Me.objConnectionLOC.Close()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If TextBox3.Text <> "" Then
        End If
        If TextBox4.Text <> "" Then
        End If
    End Sub
End Class
