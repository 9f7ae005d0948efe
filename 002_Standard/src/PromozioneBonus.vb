' Shows a card number derived from the serial number of the C:\ volume once the form is displayed.
' RivelaDatiHardware calls the Win32 GetVolumeInformation and writes each character of the serial
' into Label1, separated by spaces. It then swaps a minus sign for "A".
Imports System.Data.OleDb
Imports System.Net.Mail

Public Class PromozioneBonus

    Private Sub PromozioneBonus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub PromozioneBonus_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RivelaDatiHardware()
    End Sub
    Private Sub RivelaDatiHardware()
        Dim VNumber As Integer
        Dim vsVNSize As String = Space(255)
        Dim vsFSBuffer As String = Space(255)
        Dim VMNumber As Integer
        Dim vFSN As Integer
        Dim vFSF As Integer

        ' Only the serial output is used; the 255-space strings give the name buffers the same
        ' size as the 255 passed as their lengths.
        VNumber = GetVolumeInformation("C:\", vsVNSize, 255, VMNumber, vFSN, vFSF, vsFSBuffer, 255)

        Label1.Text = ""
        For i As Integer = 0 To VMNumber.ToString.Length - 1
            Label1.Text += VMNumber.ToString.Chars(i) & " "
        Next

        ' The serial is read into a signed Integer, so values with the high bit set print with a
        ' leading minus: -123 becomes "- 1 2 3 " and then "A 1 2 3 ".
        Label1.Text = "Numero di Tessera : " + Label1.Text.Replace("-", "A")

    End Sub
    <System.Runtime.InteropServices.DllImport("kernel32.dll")> _
    Friend Shared Function GetVolumeInformation(ByVal lpRootPathName As String, _
                                                ByVal lpVolumeNameBuffer As String, _
                                                ByVal nVolumeNameSize As Integer, _
                                                ByRef lpVolumeSerialNumber As Integer, _
                                                ByRef lpMaximumComponentLength As Integer, _
                                                ByRef lpFileSystemFlags As Integer, _
                                                ByVal lpFileSystemNameBuffer As String, _
                                                ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

End Class
