Public Class frmFinaliza

    ''' <summary>
    ''' Stays False unless Finalizar is clicked while the confirmation page is shown.
    ''' </summary>
    Public envio As Boolean

    Private Sub frmFinaliza_Load(sender As Object, e As EventArgs) Handles Me.Load
        llenarWeb()
    End Sub

    Private Sub llenarWeb()
        ' Day and month are both taken from yesterday's date.
        Dim ayer As Date = DateAdd(DateInterval.Day, -1, Now)
        Dim dia As String = ayer.Day
        Dim mes As String = ayer.Month
        WebBrowser1.ScrollBarsEnabled = False
        WebBrowser1.Navigate("http://www.avisos-descarga.example/publico/a2/avidescarga.aspx?Dia=" & dia & "&Mes=" & mes)
    End Sub

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        ' Exact URL match: any query string, trailing slash or other variant, or no page loaded
        ' yet, counts as not submitted.
        If WebBrowser1.Document?.Url?.ToString.Equals("http://www.avisos-descarga.example/publico/a2/avidescargaok.aspx") Then
            envio = True
            Me.Close()
        Else
            If MsgBox("Desea FINALIZAR igualmente?", MsgBoxStyle.YesNo, "Atención") = MsgBoxResult.Yes Then
                Me.Close()
            Else
                WebBrowser1.Focus()
            End If
        End If
    End Sub
End Class
