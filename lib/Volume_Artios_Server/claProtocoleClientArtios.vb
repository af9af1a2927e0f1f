Imports CalreVo.Kernel

''' <summary>
''' Client side of the exchange with Volume Artios Server (VAS).
''' A request is one line: the request itself ("0303" + 3-digit code + payload, for example
''' "0303000" test, "0303002" version, "030300004UTF8" code page, "0303001" session,
''' "0303020" + flags + generation request), then "|" and the client's identification:
''' "0303002|2.0.3|POSTE|user|guid". The identification fields hold no "|", so the server reads
''' them from the right and the payload may hold any character but a line end.
''' A reply (without the closing "#" and line end) is "0" when the request is done, the value
''' itself when one is asked for (the version: its length on 2 digits then the version,
''' "052.0.5"), "?" + error number + " (text)" when VAS refuses the request, or
''' "WARNING_" + number + " (text)" for a warning.
''' </summary>
Public Class claProtocoleClientArtios

    Private _oLocal As ClaLocalisation
    Private _IdRes As String

    Public Property VL1 As Short
    Public Property VL2 As Short
    Public Property VL3 As Short
    Public Property Id_Poste As String = ""
    Public Property Id_User As String = ""
    Public Property Id_GUID As String = ""

    Public Sub New(ByVal p_Local As ClaLocalisation, ByVal p_IdRes As String)
        _oLocal = p_Local
        _IdRes = p_IdRes
    End Sub

    ''' <summary>
    ''' The line sent to VAS for request p_Demande.
    ''' </summary>
    Public Function Format_Demande_Client(ByVal p_Demande As String) As String
        Return p_Demande & "|" & VL1 & "." & VL2 & "." & VL3 & "|" & Id_Poste & "|" & Id_User & "|" & Id_GUID
    End Function

    ''' <summary>
    ''' True (and p_Message set) when the formatted request cannot be sent: no "0303" + 3-digit
    ''' code at its start, or a line end inside it, which would cut it in two.
    ''' </summary>
    Public Function Gestion_Erreur_Demande_Client(ByVal p_Demande_Formatee As String, ByRef p_Message As String) As Boolean
        p_Message = ""
        If p_Demande_Formatee.Length < 7 OrElse Not p_Demande_Formatee.StartsWith("0303") _
           OrElse Not IsNumeric(p_Demande_Formatee.Substring(4, 3)) _
           OrElse p_Demande_Formatee.IndexOfAny({ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            p_Message = _oLocal.GetText(_IdRes, "_#VAS01", "Demande à Volume Artios Server incorrecte : %1", p_Demande_Formatee)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads VAS's reply. An empty reply is incomplete; a "?" or "ERROR_" reply is a refusal: both
    ''' set p_Message and leave p_Reponse as received (the caller turns "?" into "ERROR_"). A
    ''' "WARNING_" reply sets p_Avertissement only.
    ''' </summary>
    Public Sub Gestion_Reponse_Serveur(ByRef p_Reponse As String, ByRef p_Message As String, ByRef p_Avertissement As Boolean, ByRef p_Complete As Boolean)
        p_Message = ""
        p_Avertissement = False
        p_Complete = Not String.IsNullOrEmpty(p_Reponse)
        If Not p_Complete Then
            p_Message = _oLocal.GetText(_IdRes, "_#VAS02", "Réponse vide de Volume Artios Server")
        ElseIf p_Reponse.StartsWith("?") OrElse p_Reponse.StartsWith("ERROR_") Then
            p_Message = _oLocal.GetText(_IdRes, "_#VAS03", "Volume Artios Server a refusé la demande : %1", p_Reponse)
        ElseIf p_Reponse.StartsWith("WARNING_") Then
            p_Avertissement = True
        End If
    End Sub

End Class
