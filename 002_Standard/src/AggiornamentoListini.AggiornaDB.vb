Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load runs before the form is first shown, so the form stays hidden until AggiornaDB returns.
    ''' </summary>
    Private Sub AggiornamentoListini_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AggiornaDB()
    End Sub

    ''' <summary>
    ''' Runs every supplier setup synchronously on the UI thread, so a slow call here delays the
    ''' first display of the form.
    ''' </summary>
    Private Sub AggiornaDB()
        ' The calls run one after another in this order. An exception thrown by one skips every
        ' supplier after it; the local connection is closed all the same.
        Try
        TabLuxOttica()
        TabSafilo()
        TabMarcolin()
        TabMarchon()
        TabSover()
        TabDerigo()
        TabPolar()
        TabVisibilia()
        TabAllison()
        TabCibaVision()
        TabItaliaIndipendent()
        TabInottica()
        TabPolaroid()
        TabSilhouette()
        TabVega()
        TabMuller32()
        TabDiesse()
        TabFromanGroup()
        TabOakley()
        TabLookOcchiali()
        TabSnobMilano()
        TabKering()
        TabVespa()
        TabTreviColiseum()
        Finally
            If objConnectionLOC.State = ConnectionState.Open Then objConnectionLOC.Close()
        End Try
    End Sub

End Class
