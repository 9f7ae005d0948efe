Imports System.Data.Common

''' <summary>
''' Elimina Merce: the item shown as ModMerce finds it, deleted with its Materiale row and its
''' stock movements once the user confirms. zEliminaMerce works on the MySQL server.
''' </summary>
Public Class EliminaMerce

    Protected Overrides Sub Conferma(ByVal cn As DbConnection)
        If MsgBox("Eliminare la merce " & TextBox3.Text & " e i suoi movimenti di magazzino?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        For Each tabella As String In {"Movimenti WHERE Merce", "Materiale WHERE Merce", "Merce WHERE ID"}
            EseguiComando(cn, "DELETE FROM " & tabella & "=@p0", IDMerce)
        Next
        RegistraOperazione(cn, "Eliminata Merce: " & TextBox1.Text & " " & TextBox3.Text)
        MsgBox("La merce è stata eliminata.")
        IDMerce = Nothing
        Button1.Enabled = False
    End Sub

End Class
