Imports System.IO
Imports System.Net.Sockets
Imports CalreVo.Controls
Imports Volume_Artios_Server

''' <summary>
''' Artios requests (software 02, 010-040) as the program's server (claServeurVMC) runs them for a
''' client, against the Volume Artios Server stand-in (stubs/VolumeArtiosServer, started as a
''' process).
''' </summary>
Public Class ArtiosTests

    ''' <summary>
    ''' A folder holding one environment file (number 1, Volume host "volsrv", Oracle base "orcl",
    ''' company "AB", site "01", VAS on localhost:p_Port_VAS) and the study folders, with the layout
    ''' BOITE01.MFG.
    ''' </summary>
    Private Shared Function Preparer_Environnement(ByVal p_Port_VAS As Integer) As String
        Dim lRepertoire As String = Path.Combine(Path.GetTempPath(), "DranoNex.Tests.Artios." & p_Port_VAS)
        If Directory.Exists(lRepertoire) Then Directory.Delete(lRepertoire, True)
        Directory.CreateDirectory(Path.Combine(lRepertoire, "mfg"))
        File.WriteAllText(Path.Combine(lRepertoire, "mfg", "BOITE01.MFG"), "")
        Dim lDs As New dsConfigArtios0
        Dim lRow As dsConfigArtios0.CONFIG_ARTIOSRow = lDs.CONFIG_ARTIOS.InitNewRow()
        lRow.NOM_ENV = "Test"
        lRow.ID_STRING_CONFIG = "#volsrv#O#orcl#AB #01#"
        lRow.ARTIOS_HOSTNAME = "localhost"
        lRow.ARTIOS_PORT = CStr(p_Port_VAS)
        lRow.MFG_SEARCH = True
        lRow.MFG_ROOT_DIRECTORY = Path.Combine(lRepertoire, "mfg")
        lRow.XMLDATA_DIRECTORY = Path.Combine(lRepertoire, "xml")
        lRow.IMAGE_DIRECTORY = Path.Combine(lRepertoire, "images")
        lDs.CONFIG_ARTIOS.AddCONFIG_ARTIOSRow(lRow)
        Call New claDataConfigArtios(lRepertoire).Save_Fichier(lRow, New DataView(lDs.CONFIG_OVERLAYS), New DataView(lDs.CONFIG_CHAMPS))
        Return lRepertoire
    End Function

    ''' <summary>
    ''' Sends each request line to the server, with Artios enabled or not and the environments of
    ''' p_Repertoire loaded as frmMain loads them at start, and returns the replies.
    ''' </summary>
    Private Shared Function Envoyer(ByVal p_Repertoire As String, ByVal p_Artios_Actif As Boolean, ByVal ParamArray p_Demandes As String()) As List(Of String)
        Dim lBag As New DranoNex.claBag
        lBag.UserGlobalSettings.Artios_Enable = p_Artios_Actif
        lBag.UserGlobalSettings.Artios_Config_Directory = p_Repertoire
        Call New claDataConfigArtios(p_Repertoire).Load(lBag.dsConfigArtios)
        Return Interroger(lBag, p_Demandes)
    End Function

    <Fact>
    Public Sub Init_Environnement_Connu_Et_Inconnu()
        Dim lReponses As List(Of String) = Envoyer(Preparer_Environnement(Port_Libre()), True,
                                                   "0302001006volsrvO04orclAB 201", "0302001006volsrvO04orclXY 201")
        Assert.Equal("0OK_003001#" & vbCrLf, lReponses(0))
        Assert.StartsWith("ERROR_2001 ", lReponses(1))
    End Sub

    <Fact>
    Public Sub Generation_Chargement_Par_VAS_Puis_Variables()
        Dim lPort_VAS As Integer = Port_Libre()
        Dim lRepertoire As String = Preparer_Environnement(lPort_VAS)
        Dim lVAS As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VolumeArtiosServer.exe") & """ " & lPort_VAS & " """ & lRepertoire & """") With {.UseShellExecute = False})
        Try
            For i As Integer = 1 To 100
                Try
                    Using lEssai As New TcpClient("localhost", lPort_VAS)
                    End Using
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim lReponses As List(Of String) = Envoyer(lRepertoire, True, "03020020001BOITE01", "03020040design_file_name", "03020040absente", "0302004099999999999.design_file_name")
            Assert.Equal("0OK_000#" & vbCrLf, lReponses(0))
            Assert.True(File.Exists(Path.Combine(lRepertoire, "xml", "BOITE01.MFG.xml")))
            Assert.Equal("0OK_011BOITE01.MFG#" & vbCrLf, lReponses(1))
            Assert.StartsWith("WARNING_2004 ", lReponses(2))
            ' A reference number out of range makes the handler fail: the reply says so.
            Assert.StartsWith("ERROR_604 ", lReponses(3))
        Finally
            lVAS.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' The environment screen (frmArtiosConfiguration, as Configurer → Artios → Modifier opens it) and
    ''' the field screen (frmArtiosChamp, as its Nouveau opens it): a saved entry closes with OK.
    ''' </summary>
    <Fact>
    Public Sub Ecrans_Environnement_Et_Champ_Enregistres_Rendent_OK()
        Dim lPort_VAS As Integer = Port_Libre()
        Dim lRepertoire As String = Preparer_Environnement(lPort_VAS)
        For Each lSous As String In {"std", "xml", "images", "voluedit"}
            Directory.CreateDirectory(Path.Combine(lRepertoire, lSous))
        Next
        Dim lBag As New DranoNex.claBag
        lBag.UserGlobalSettings.Artios_Config_Directory = lRepertoire
        Call New claDataConfigArtios(lRepertoire).Load(lBag.dsConfigArtios)

        ' A message box shown by a screen is counted and closed.
        Dim lMessages As Integer = 0
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    For Each lMessage As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                                        lMessages += 1
                                        lMessage.Close()
                                    Next
                                End Sub
        lTimer.Start()
        Using lForm As New DranoNex.frmArtiosConfiguration(lBag)
            lForm.Formulaire_Configurer(DranoNex.eModeSaisie.Modification, 1)
            lForm.Show()
            ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_Volume_Hostname").BoxText = "volsrv"
            ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_Id_base").BoxText = "orcl"
            ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_Id_societe").BoxText = "AB"
            ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_RepertoireSTD").BoxText = Path.Combine(lRepertoire, "std")
            ConfigTests.f_Ctl(Of VSCheckBox)(lForm, "chk_VoluEdit").Checked = True
            ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_VoluEdit_Repertoire").BoxText = Path.Combine(lRepertoire, "voluedit")
            Dim lLargeur As VSTextBox = ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_VoluEdit_Width")
            Dim lOK As Button = ConfigTests.f_Ctl(Of Button)(lForm, "btn_OK")
            ' An empty width is refused with its message; the screen stays.
            lLargeur.BoxText = ""
            lOK.PerformClick()
            Assert.Equal(1, lMessages)
            Assert.True(lForm.Visible)
            lLargeur.BoxText = "300"
            lOK.PerformClick()
            Assert.Equal(1, lMessages)
            Assert.False(lForm.Visible)
            Assert.Equal(DialogResult.OK, lForm.DialogResult)
        End Using
        ' Reopened with VoluEdit on, renamed and saved, the environment keeps its own VAS port.
        Using lForm As New DranoNex.frmArtiosConfiguration(lBag)
            lForm.Formulaire_Configurer(DranoNex.eModeSaisie.Modification, 1)
            lForm.Show()
            ConfigTests.f_Ctl(Of VSTextBox)(lForm, "txt_Nom_Env").BoxText = "Test2"
            ConfigTests.f_Ctl(Of Button)(lForm, "btn_OK").PerformClick()
        End Using
        Dim lRelu As New dsConfigArtios0
        Call New claDataConfigArtios(lRepertoire).Load(lRelu)
        Assert.Equal(CStr(lPort_VAS), lRelu.CONFIG_ARTIOS.FindByNUM_CONFIG(1).ARTIOS_PORT)

        Using lChamp As New DranoNex.frmArtiosChamp(lBag, 1)
            lChamp.Formulaire_Configurer(DranoNex.eModeSaisie.Creation, -1)
            lChamp.Show()
            ConfigTests.f_Ctl(Of VSTextBox)(lChamp, "txt_Nom_Champ").BoxText = "Pose"
            ConfigTests.f_Ctl(Of CheckBox)(lChamp, "chk_For_Layout").Checked = True
            ConfigTests.f_Ctl(Of RadioButton)(lChamp, "rad_Code_Artios").PerformClick()
            ConfigTests.f_Ctl(Of VSTextBox)(lChamp, "txt_Code_Artios").BoxText = "nb_up"
            ConfigTests.f_Ctl(Of Button)(lChamp, "btn_OK").PerformClick()
            Assert.Equal(DialogResult.OK, lChamp.DialogResult)
        End Using
        lTimer.Dispose()
        Assert.Equal(1, lMessages)
        Assert.Equal(1, lBag.dsConfigArtios.CONFIG_CHAMPS.Rows.Count)
    End Sub

    <Fact>
    Public Sub Generation_En_Erreur_VAS_Injoignable_Et_Artios_Inactif()
        Dim lRepertoire As String = Preparer_Environnement(Port_Libre())
        Assert.StartsWith("ERROR_2008 ", Envoyer(lRepertoire, True, "03020020001BOITE01")(0))
        Assert.StartsWith("ERROR_2006 ", Envoyer(lRepertoire, False, "03020020001BOITE01")(0))
    End Sub

End Class
