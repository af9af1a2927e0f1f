Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' The spreadsheet relay (Tableur_Relais: the server of a remote session hands requests 100-199 to
''' the DranoNex of the workstation named by CLIENTNAME, through claClientRelais) with two of the
''' program's servers (claServeurVMC) on loopback, and the geolocation request 310 of the relay software.
''' </summary>
Public Class RelaisTests

    ''' <summary>
    ''' Opens the workstation's server on the base port p_Port or, with p_Relais, the server of the
    ''' remote session RDP-Tcp#1 (on p_Port + 1) relaying to the workstation CLIENTNAME=localhost.
    ''' </summary>
    Private Shared Function Ouvrir_Poste_Ou_Session(ByVal p_Port As Integer, ByVal p_Relais As Boolean, Optional ByVal p_Repertoire As String = "") As DranoNex.claServeurVMC
        Dim lBag As New DranoNex.claBag
        lBag.UserGlobalSettings.Tableur_Relais = p_Relais
        lBag.UserGlobalSettings.Tableur_Output_Directory = p_Repertoire
        Environment.SetEnvironmentVariable("SESSIONNAME", If(p_Relais, "RDP-Tcp#1", Nothing))
        Environment.SetEnvironmentVariable("CLIENTNAME", If(p_Relais, "localhost", Nothing))
        Dim lServeur As DranoNex.claServeurVMC = Ouvrir_Serveur(lBag, p_Port)
        Environment.SetEnvironmentVariable("SESSIONNAME", Nothing)
        Return lServeur
    End Function

    <Fact>
    Public Sub Relais_Sequence_Tableur_Vers_Poste()
        Dim lRepertoire As String = Path.Combine(Path.GetTempPath(), "DranoNex.Tests.Relais")
        If Directory.Exists(lRepertoire) Then Directory.Delete(lRepertoire, True)
        Dim lPort As Integer = Port_Libre()
        Dim lPoste As DranoNex.claServeurVMC = Ouvrir_Poste_Ou_Session(lPort, False, lRepertoire)
        Dim lSession As DranoNex.claServeurVMC = Ouvrir_Poste_Ou_Session(lPort, True)
        Try
            Assert.Equal(lPort + 1, lSession.Numero_Port)
            Dim lReponses As List(Of String) = Envoyer(lPort + 1, "03020100NEW", "0302010210C0C", "0302010512G00014Rapport ventes",
                                                       "03020115D00007Produit01TN00", "03020115D00007Montant02N2N00",
                                                       "03020130DET06Chaise0512.50", "03020130DET05Table06199.90",
                                                       "03020195XLSX06ventes", "03020101QUIT")
            Assert.All(lReponses, Sub(r) Assert.Equal("0OK_000#" & vbCrLf, r))
            ' The workstation serves this test request once the relay has gone and its deferred export has run
            Assert.Equal("0OK_000#", Envoyer(lPort, "03040000")(0))
            Using lClasseur As New XLWorkbook(Path.Combine(lRepertoire, "ventes.xlsx"))
                Assert.Equal("Rapport ventes", lClasseur.Worksheet("Export").Cell("B1").GetString())
                Assert.Equal(199.9, lClasseur.Worksheet("Export").Cell("C6").GetDouble())
            End Using
        Finally
            lSession.Serveur_Fermer()
            lPoste.Serveur_Fermer()
            Environment.SetEnvironmentVariable("CLIENTNAME", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub Relais_Requetes_En_Erreur()
        ' No workstation listens on the base port
        Dim lPort As Integer = Port_Libre()
        Dim lSession As DranoNex.claServeurVMC = Ouvrir_Poste_Ou_Session(lPort, True)
        Try
            Dim lReponses As List(Of String) = Envoyer(lPort + 1, "03020100NEW", "0302010210C0C")
            Assert.StartsWith("ERROR_623 ", lReponses(0))
            Assert.StartsWith("ERROR_620 ", lReponses(1))
        Finally
            lSession.Serveur_Fermer()
            Environment.SetEnvironmentVariable("CLIENTNAME", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub Geolocalisation_310()
        Dim lBag As New DranoNex.claBag
        Dim lProtocole As New DranoNex.claProtocoleServeurVMC(lBag, New DranoNex.claServeurVMC(lBag))
        Dim lReponse = Function(p_Demande As String) As String
                           Dim lDialogue As New DranoNex.claDialogue(p_Demande)
                           lProtocole.Format_Reponse_Serveur(lDialogue)
                           Return lDialogue.Reponse_Serveur
                       End Function
        ' Address, postal code, city, state and country, each behind its hex length
        Assert.Equal("0OK_0211+47.218371-01.553621#", lReponse("030403101" & "0F2 quai Ceineray" & "0544000" & "06Nantes" & "00" & "06France"))
        Assert.Equal("0OK_0210+00.000000+00.000000#", lReponse("030403101" & "03Rue" & "0599999" & "0ANulle-Part" & "00" & "06France"))
        Assert.StartsWith("ERROR_3004 ", lReponse("030403101" & "03Rue" & "0544000" & "06Nan"))
    End Sub

End Class
