' Removes the electronic-invoice records tied to one document, identified by number and year, from
' a family of tables whose names end with the suffix in TipoTrasmissioneRicerca. EliminaDoc first
' resolves the document's ID and counts its linked rows in FattureElettroniche. It then walks
' those rows and, for each one, deletes the row itself and every detail table keyed by that row's
' ID. All statements run on the shared objConnection, which is opened here if it is closed and
' left open afterwards. At the end, TipoTrasmissionePreModifica is compared with TipoTrasmissione
' to decide whether a further delete by number and year is needed.
Imports System.Web.Mail.SmtpMail
Imports System.Web.Mail.MailMessage
Imports System.Web.Mail.MailAttachment
Imports System.Web.Mail
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Transmission-type suffix held by the form. EliminaDoc uses it as the suffix of the
    ''' RigheFt...1000 line table. It also compares it with TipoTrasmissione to trigger the extra
    ''' delete by number and year.
    ''' </summary>
    Dim TipoTrasmissionePreModifica As String

    ''' <summary>
    ''' NumeroI and AnnoI are concatenated into the SQL as integers, so 15 and 24 produce WHERE
    ''' Numero=15 AND Anno=24. The statements run one at a time with no enclosing transaction, so
    ''' deletes that already ran stay in place if a later one throws.
    ''' </summary>
    Private Sub EliminaDoc(ByVal NumeroI As Integer, ByVal AnnoI As Integer)
        ' Opens the connection only when it is Closed, and nothing below closes it, so the caller
        ' gets it back open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objReader2 As System.Data.OleDb.OleDbDataReader
        ' Resolves the document's ID in the DocFtPA table carrying the same suffix; with suffix X
        ' the table is DocFtPAX.
        objCommand = New System.Data.OleDb.OleDbCommand("SELECT ID FROM DocFtPA" + TipoTrasmissioneRicerca + " WHERE Numero=" & NumeroI & " AND Anno=" & AnnoI & "", objConnection)
        objReader2 = objCommand.ExecuteReader
        ' The result of Read is not checked. When no document matches, reading Item(0) raises an
        ' exception before any delete runs.
        objReader2.Read()
        Dim IdDOC As Integer
        IdDOC = CInt(objReader2.Item(0))
        objReader2.Close()

        Dim objCommand3 As System.Data.OleDb.OleDbCommand
        Dim objReader3 As System.Data.OleDb.OleDbDataReader
        ' Counts the electronic-invoice rows linked to the document through the DOC column; this
        ' count sets how many times the loop below reads.
        objCommand3 = New System.Data.OleDb.OleDbCommand("SELECT Count(*) FROM FattureElettroniche" + TipoTrasmissioneRicerca + " WHERE DOC=" & IdDOC & "", objConnection)
        objReader3 = objCommand3.ExecuteReader
        objReader3.Read()
        Dim NumRecord1 As Integer
        NumRecord1 = CInt(objReader3.Item(0))
        objReader3.Close()
        Dim IdFT As Integer
        ' With zero linked rows the loop is skipped entirely, and only the number/year check at
        ' the end can delete anything.
        If NumRecord1 > 0 Then
            Dim objCommand11 As System.Data.OleDb.OleDbCommand
            Dim objReader11 As System.Data.OleDb.OleDbDataReader
            ' A second reader over the same linked rows. The loop reads it exactly NumRecord1
            ' times, so the count and this select are expected to see the same rows.
            objCommand11 = New System.Data.OleDb.OleDbCommand("SELECT * FROM FattureElettroniche" + TipoTrasmissioneRicerca + " WHERE DOC=" & IdDOC & "", objConnection)
            objReader11 = objCommand11.ExecuteReader
            ' Each pass handles one row: the value in column 0 becomes IdFT, which keys every
            ' delete that follows. The reader stays open while those deletes run on the same
            ' connection.
            For iTer = 0 To NumRecord1 - 1
                objReader11.Read()
                IdFT = CInt(objReader11.Item(0))
                Dim IdFTTer As Integer
                IdFTTer = 0
                Try
                    Dim objCommand15 As System.Data.OleDb.OleDbCommand
                    Dim objReader15 As System.Data.OleDb.OleDbDataReader
                    ' Looks up the matching Fatture row by the electronic row's number (column 2),
                    ' year (column 3) and numbering (column 6). Single quotes in the numbering are
                    ' doubled so the value stays one SQL literal, e.g. A'B becomes 'A''B'.
                    objCommand15 = New System.Data.OleDb.OleDbCommand("SELECT ID FROM Fatture" + TipoTrasmissioneRicerca + " WHERE Numero=" & objReader11.Item(2) & " AND ANNO=" & objReader11.Item(3) & " AND Numerazione='" & objReader11.Item(6).ToString.Replace("'", "''") & "'", objConnection)
                    objReader15 = objCommand15.ExecuteReader
                    ' IdFTTer stays 0 when no invoice matches, and also when the lookup throws,
                    ' because the Catch discards the error.
                    If objReader15.Read() Then
                        IdFTTer = CInt(objReader15.Item(0))
                    End If
                    objReader15.Close()
                Catch ex As Exception
                End Try
                Dim objCommand2 As System.Data.OleDb.OleDbCommand
                Dim objDataset2 As System.Data.OleDb.OleDbDataAdapter
                ' Removes the electronic-invoice row itself first. IdFT is already held in a
                ' variable, so the child tables below can still be cleared by the same ID.
                objCommand2 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + " WHERE ID=" & IdFT & "", objConnection)
                objDataset2 = objCommand2.ExecuteScalar
                Dim objCommandC09 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC09 As System.Data.OleDb.OleDbDataAdapter
                ' From here on, each statement deletes the rows whose IDFattura equals IdFT from a
                ' sibling table. Each table is named FattureElettroniche plus the suffix plus a
                ' section name, covering attachments, goods and services, DDT, general data,
                ' payment and referenced documents.
                objCommandC09 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaAllegati WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC09 = objCommandC09.ExecuteScalar
                Dim objCommandC04 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC04 As System.Data.OleDb.OleDbDataAdapter
                objCommandC04 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiBeniServiziCA WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC04 = objCommandC04.ExecuteScalar
                Dim objCommandC05 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC05 As System.Data.OleDb.OleDbDataAdapter
                objCommandC05 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiBeniServiziDG WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC05 = objCommandC05.ExecuteScalar
                Dim objCommandC06 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC06 As System.Data.OleDb.OleDbDataAdapter
                objCommandC06 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiBeniServiziDL WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC06 = objCommandC06.ExecuteScalar
                Dim objCommandC07 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC07 As System.Data.OleDb.OleDbDataAdapter
                ' This line-item table breaks the naming pattern in three ways. Its suffix comes
                ' from TipoTrasmissionePreModifica rather than TipoTrasmissioneRicerca, its name
                ' ends in 1000, and its key column is IDFatt. With suffix X the table is
                ' RigheFtX1000.
                objCommandC07 = New System.Data.OleDb.OleDbCommand("DELETE * FROM RigheFt" + TipoTrasmissionePreModifica + "1000 WHERE IDFatt=" & IdFT & "", objConnection)
                objDatasetC07 = objCommandC07.ExecuteScalar
                Dim objCommandC03 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC03 As System.Data.OleDb.OleDbDataAdapter
                objCommandC03 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiBeniServiziSM WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC03 = objCommandC03.ExecuteScalar
                Dim objCommandC10 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC10 As System.Data.OleDb.OleDbDataAdapter
                objCommandC10 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiDDTDDT WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC10 = objCommandC10.ExecuteScalar
                Dim objCommandC100 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC100 As System.Data.OleDb.OleDbDataAdapter
                objCommandC100 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiDDTDT WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC100 = objCommandC100.ExecuteScalar
                Dim objCommandC1000 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC1000 As System.Data.OleDb.OleDbDataAdapter
                objCommandC1000 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiDDTFP WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC1000 = objCommandC1000.ExecuteScalar

                Dim objCommandC02 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC02 As System.Data.OleDb.OleDbDataAdapter
                ' General-data sections (CP, DG, SM) are cleared by IDFattura like the body
                ' sections before them; the order among these deletes carries no dependency, since
                ' each targets only its own table.
                objCommandC02 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiGeneraliCP WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC02 = objCommandC02.ExecuteScalar
                Dim objCommandC03B As System.Data.OleDb.OleDbCommand
                Dim objDatasetC03B As System.Data.OleDb.OleDbDataAdapter
                objCommandC03B = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiGeneraliDG WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC03B = objCommandC03B.ExecuteScalar
                Dim objCommandC01 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC01 As System.Data.OleDb.OleDbDataAdapter
                objCommandC01 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiGeneraliSM WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC01 = objCommandC01.ExecuteScalar
                Dim objCommandC08 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC08 As System.Data.OleDb.OleDbDataAdapter
                objCommandC08 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiPagamento WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC08 = objCommandC08.ExecuteScalar
                Dim objCommandC12 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC12 As System.Data.OleDb.OleDbDataAdapter
                objCommandC12 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoDCE WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC12 = objCommandC12.ExecuteScalar
                Dim objCommandC11 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC11 As System.Data.OleDb.OleDbDataAdapter
                objCommandC11 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoDCO WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC11 = objCommandC11.ExecuteScalar
                Dim objCommandC15 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC15 As System.Data.OleDb.OleDbDataAdapter
                objCommandC15 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoDFC WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC15 = objCommandC15.ExecuteScalar
                Dim objCommandC20 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC20 As System.Data.OleDb.OleDbDataAdapter
                objCommandC20 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoDR WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC20 = objCommandC20.ExecuteScalar
                Dim objCommandC13 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC13 As System.Data.OleDb.OleDbDataAdapter
                objCommandC13 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoDSAL WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC13 = objCommandC13.ExecuteScalar
                Dim objCommandC16 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC16 As System.Data.OleDb.OleDbDataAdapter
                objCommandC16 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoDV WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC16 = objCommandC16.ExecuteScalar
                Dim objCommandC14 As System.Data.OleDb.OleDbCommand
                Dim objDatasetC14 As System.Data.OleDb.OleDbDataAdapter
                objCommandC14 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "CorpoSalvaDatiRiferimentoOA WHERE IDFattura=" & IdFT & "", objConnection)
                objDatasetC14 = objCommandC14.ExecuteScalar
                Dim objCommand7 As System.Data.OleDb.OleDbCommand
                Dim objDataset7 As System.Data.OleDb.OleDbDataAdapter
                ' The five IntestazioneSalva header tables close the per-row sequence, each
                ' cleared by IDFattura like the body sections above.
                objCommand7 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "IntestazioneSalvaCC WHERE IDFattura=" & IdFT & "", objConnection)
                objDataset7 = objCommand7.ExecuteScalar
                Dim objCommand8 As System.Data.OleDb.OleDbCommand
                Dim objDataset8 As System.Data.OleDb.OleDbDataAdapter
                objCommand8 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "IntestazioneSalvaCP WHERE IDFattura=" & IdFT & "", objConnection)
                objDataset8 = objCommand8.ExecuteScalar
                Dim objCommand9 As System.Data.OleDb.OleDbCommand
                Dim objDataset9 As System.Data.OleDb.OleDbDataAdapter
                objCommand9 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "IntestazioneSalvaDT WHERE IDFattura=" & IdFT & "", objConnection)
                objDataset9 = objCommand9.ExecuteScalar
                Dim objCommand10 As System.Data.OleDb.OleDbCommand
                Dim objDataset10 As System.Data.OleDb.OleDbDataAdapter
                objCommand10 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "IntestazioneSalvaRF WHERE IDFattura=" & IdFT & "", objConnection)
                objDataset10 = objCommand10.ExecuteScalar
                Dim objCommand11B As System.Data.OleDb.OleDbCommand
                Dim objDataset11B As System.Data.OleDb.OleDbDataAdapter
                objCommand11B = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + "IntestazioneSalvaTI WHERE IDFattura=" & IdFT & "", objConnection)
                objDataset11B = objCommand11B.ExecuteScalar
            Next iTer
            ' The reader is closed only after all NumRecord1 rows have been processed, so an
            ' exception inside the loop leaves it open.
            objReader11.Close()

        End If
        ' When the transmission type changed during the edit, electronic invoices are also removed
        ' by number and year. This runs after the DOC-based walk, so rows linked to the document
        ' have already had their child records removed above.
        If TipoTrasmissionePreModifica <> TipoTrasmissione Then
            Dim objCommand6 As System.Data.OleDb.OleDbCommand
            Dim objDataset6 As System.Data.OleDb.OleDbDataAdapter
            ' Deletes by number and year regardless of DOC, in the table chosen by
            ' TipoTrasmissioneRicerca. For NumeroI 15 and AnnoI 24 it removes every
            ' FattureElettroniche row with Numero=15 and Anno=24. Only this table is touched here;
            ' detail rows are cleared only for rows reached by the DOC walk above.
            objCommand6 = New System.Data.OleDb.OleDbCommand("DELETE * FROM FattureElettroniche" + TipoTrasmissioneRicerca + " WHERE Numero=" & NumeroI & " AND Anno=" & AnnoI & "", objConnection)
            objDataset6 = objCommand6.ExecuteScalar
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

    End Sub
End Class
