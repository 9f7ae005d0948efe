Imports System.Data.Common

''' <summary>
''' What the warehouse forms share on both storages: the plain form works on the Access file, its z
''' twin on the MySQL server of the iNet mode (values bound as Archivio binds them).
''' </summary>
Module Merci

    ''' <summary>
    ''' Writes the goods shown in a load form (CaricoMerce, zCaricoMerce) into Merce: a new row when
    ''' neither code is there yet, else over the stored row; then their Materiale row, whose VAT the
    ''' sales read, and their barcode queued for the label print (TabCodaCaricoCodBar), as the load
    ''' from the shops' network does. The form's boxes: 1 barcode, 2 internal code, 3-12 Campo1-Campo10
    ''' (4 purchase and 9 sale price), 26 the note; ComboBox2 the supplier, ComboBox4 the VAT.
    ''' </summary>
    Sub ScriviMerce(ByVal cn As DbConnection, ByVal carico As Form, ByVal fornitoreID As Integer)
        Dim t As Func(Of Integer, String) = Function(n) CampoDi(carico, "TextBox" & n).Text
        Dim prezzoA As Double = Val(t(4).Replace(",", "."))
        Dim prezzoV As Double = Val(t(9).Replace(",", "."))
        Dim valori As Object() = New Object() {t(1), t(2), t(3), prezzoA, t(5), t(6), t(7), t(8), prezzoV, t(10), t(11), t(12)}.Concat(DividiNote(t(26))).Concat({CampoDi(carico, "ComboBox2").Text, fornitoreID}).ToArray()
        Dim campi As String() = {"CODBAR", "CODINT", "Campo1", "Campo2", "Campo3", "Campo4", "Campo5", "Campo6", "Campo7", "Campo8", "Campo9", "Campo10", "Nota1", "Nota2", "Nota3", "Nota4", "FornitoreNome", "FornitoreID"}
        Dim IDMerce As Object = LeggiValore(cn, "SELECT ID FROM Merce WHERE (CODBAR=@p0 AND CODBAR<>'') OR (CODINT=@p1 AND CODINT<>'')", t(1), t(2))
        If IDMerce Is Nothing Then
            EseguiComando(cn, "INSERT INTO Merce (" & String.Join(",", campi) & ") VALUES (" & Segnaposti(campi.Length) & ")", valori)
            IDMerce = LeggiValore(cn, "SELECT max(ID) FROM Merce")
        Else
            EseguiComando(cn, "UPDATE Merce SET " & String.Join(",", campi.Select(Function(c, i) c & "=@p" & i)) & " WHERE ID=@p18", valori.Concat({IDMerce}).ToArray())
        End If

        valori = {t(3), t(2), prezzoV, prezzoA, t(8), CampoDi(carico, "ComboBox4").Text, IDMerce}
        If LeggiValore(cn, "SELECT count(*) FROM Materiale WHERE Merce=@p0", IDMerce) > 0 Then
            EseguiComando(cn, "UPDATE Materiale SET Nome=@p0,CodInterno=@p1,PrezzoV=@p2,PrezzoA=@p3,CodEsterno=@p4,IVAConsigliata=@p5 WHERE Merce=@p6", valori)
        Else
            EseguiComando(cn, "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,CodEsterno,IVAConsigliata,Merce) VALUES (" & Segnaposti(7) & ")", valori)
        End If
        ' Model, colour, sale price and line go with the barcode onto its label.
        EseguiComando(cn, "INSERT INTO TabCodaCaricoCodBar (CODBAR,Modello,Colore,Prezzo,Linea) VALUES (" & Segnaposti(5) & ")", t(1), t(3), t(11), prezzoV, t(7))
    End Sub

End Module
