''' <summary>
''' Opens web addresses in the user's browser.
''' </summary>
Public Class claWebClient

    ''' <summary>
    ''' An address given without its scheme (for example "www.site.example") is opened as http.
    ''' </summary>
    Public Shared Sub Atteindre_URL(ByVal p_Url As String)
        Dim w_Url As String = p_Url
        If Not w_Url.Contains("://") Then
            w_Url = "http://" & w_Url
        End If
        Try
            Process.Start(w_Url)
        Catch ex As Exception
            MsgBox("Une erreur s'est produite dans la communication avec votre navigateur web.", MsgBoxStyle.Critical, "Sytem error")
        End Try
    End Sub

End Class
