Imports System.Data.Common

''' <summary>
''' What the warehouse forms share on both storages: the plain form works on the Access file, its z
''' twin on the MySQL server of the iNet mode (values bound as Archivio binds them).
''' </summary>
Module Merci

    ''' <summary>
    ''' Writes the goods shown in a goods form (the load forms, ModMerce) into Merce: over the row
    ''' IDMerce, else over the row that holds either code, else as a new row; then their Materiale
    ''' row, whose VAT the sales read. The form's boxes: 1 barcode, 2 internal code, 3-12
    ''' Campo1-Campo10 (4 purchase and 9 sale price), 26 the note; ComboBox2 the supplier, ComboBox4
    ''' the VAT. Returns the item's ID.
    ''' </summary>
    Function ScriviMerce(ByVal cn As DbConnection, ByVal carico As Form, ByVal fornitoreID As Integer, Optional ByVal IDMerce As Object = Nothing) As Object
        Dim t As Func(Of Integer, String) = Function(n) CampoDi(carico, "TextBox" & n).Text
        Dim prezzoA As Double = Val(t(4).Replace(",", "."))
        Dim prezzoV As Double = Val(t(9).Replace(",", "."))
        Dim valori As Object() = New Object() {t(1), t(2), t(3), prezzoA, t(5), t(6), t(7), t(8), prezzoV, t(10), t(11), t(12)}.Concat(DividiNote(t(26))).Concat({CampoDi(carico, "ComboBox2").Text, fornitoreID}).ToArray()
        Dim campi As String() = {"CODBAR", "CODINT", "Campo1", "Campo2", "Campo3", "Campo4", "Campo5", "Campo6", "Campo7", "Campo8", "Campo9", "Campo10", "Nota1", "Nota2", "Nota3", "Nota4", "FornitoreNome", "FornitoreID"}
        If IDMerce Is Nothing Then IDMerce = LeggiValore(cn, "SELECT ID FROM Merce WHERE (CODBAR=@p0 AND CODBAR<>'') OR (CODINT=@p1 AND CODINT<>'')", t(1), t(2))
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
        Return IDMerce
    End Function

    ''' <summary>
    ''' The barcode of the goods shown in a load form queued for the label print (TabCodaCaricoCodBar),
    ''' as the load from the shops' network queues it: model, colour, sale price and line go with it.
    ''' </summary>
    Sub AccodaEtichetta(ByVal cn As DbConnection, ByVal carico As Form)
        Dim t As Func(Of Integer, String) = Function(n) CampoDi(carico, "TextBox" & n).Text
        EseguiComando(cn, "INSERT INTO TabCodaCaricoCodBar (CODBAR,Modello,Colore,Prezzo,Linea) VALUES (" & Segnaposti(5) & ")", t(1), t(3), t(11), Val(t(9).Replace(",", ".")), t(7))
    End Sub

    ''' <summary>
    ''' The item IDMerce of Merce shown in a goods form's boxes, as ScriviMerce reads them, with its VAT.
    ''' </summary>
    Sub MostraMerce(ByVal cn As DbConnection, ByVal scheda As Form, ByVal IDMerce As Object)
        Dim riga As DataRow = LeggiRighe(cn, "SELECT * FROM Merce WHERE ID=@p0", IDMerce).Rows(0)
        For n As Integer = 1 To 12
            CampoDi(scheda, "TextBox" & n).Text = riga(n).ToString
        Next
        CampoDi(scheda, "TextBox26").Text = riga(13).ToString & riga(14).ToString & riga(15).ToString & riga(16).ToString
        CampoDi(scheda, "ComboBox2").Text = riga(17).ToString
        CampoDi(scheda, "ComboBox4").Text = If(LeggiValore(cn, "SELECT IVAConsigliata FROM Materiale WHERE Merce=@p0", IDMerce), "").ToString
    End Sub

    ''' <summary>
    ''' The 95 modules (1 a bar, 0 a space) of a 13-digit EAN code: the guard, the six left digits in
    ''' the odd (L) or even (G) set that the first digit picks, the centre, the six right digits (R),
    ''' the guard. A 12-digit UPC-A code is the EAN code with a leading 0.
    ''' </summary>
    Function BarreEAN13(ByVal codice As String) As String
        Dim L As String() = {"0001101", "0011001", "0010011", "0111101", "0100011", "0110001", "0101111", "0111011", "0110111", "0001011"}
        Dim parita As String() = {"LLLLLL", "LLGLGG", "LLGGLG", "LLGGGL", "LGLLGG", "LGGLLG", "LGGGLL", "LGLGLG", "LGLGGL", "LGGLGL"}
        Dim R As Func(Of Integer, String) = Function(d) L(d).Replace("0", "x").Replace("1", "0").Replace("x", "1")
        Dim barre As String = "101"
        For i As Integer = 1 To 12
            Dim d As Integer = Val(codice(i))
            If i = 7 Then barre &= "01010"
            barre &= If(i > 6, R(d), If(parita(Val(codice(0)))(i - 1) = "L"c, L(d), StrReverse(R(d))))
        Next
        Return barre & "101"
    End Function

    ''' <summary>
    ''' The bars of a 13-digit EAN or 12-digit UPC code drawn from x, y, a module wide each and alto
    ''' high, with the digits under them.
    ''' </summary>
    Sub DisegnaCodiceABarre(ByVal g As Graphics, ByVal codice As String, ByVal x As Single, ByVal y As Single, ByVal modulo As Single, ByVal alto As Single)
        Dim barre As String = BarreEAN13(If(codice.Length = 12, "0" & codice, codice))
        For i As Integer = 0 To barre.Length - 1
            If barre(i) = "1"c Then g.FillRectangle(Brushes.Black, x + i * modulo, y, modulo, alto)
        Next
        Using carattere As New Font("Arial", 8)
            g.DrawString(codice, carattere, Brushes.Black, x + 6 * modulo, y + alto)
        End Using
    End Sub

    ''' <summary>
    ''' The connection of the storage the warehouse forms work on (TextBoxiMerce "0": the Access file).
    ''' </summary>
    Function ConnessioneMerce() As DbConnection
        Return If(Principale.TextBoxiMerce.Text = "0", ConnessioneAccess(), ConnessioneMySql())
    End Function

End Module
