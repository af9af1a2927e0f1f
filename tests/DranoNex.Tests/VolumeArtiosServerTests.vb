Imports CalreVo.Kernel
Imports Volume_Artios_Server

''' <summary>
''' The Volume_Artios_Server library: environment files, environment lookups, the VAS exchange.
''' </summary>
Public Class VolumeArtiosServerTests

    <Fact>
    Public Sub Environnement_Enregistre_Puis_Recharge_Dans_Un_Nouveau_Dataset()
        ' A fresh folder for each run, so the saved environment file cannot come from another
        ' test.
        Dim sRepertoire As String = IO.Path.Combine(IO.Path.GetTempPath(), "vas_" & Guid.NewGuid.ToString("N"))
        Dim ds As New dsConfigArtios0
        ' The row's NUM_CONFIG keys the overlay and field rows below and the view filter. After
        ' reloading, this environment is found as number 1.
        Dim oRow As dsConfigArtios0.CONFIG_ARTIOSRow = ds.CONFIG_ARTIOS.InitNewRow()
        oRow.NOM_ENV = "Production"
        oRow.ARTIOS_PORT = "16001"
        oRow.MFG_SEARCH = True
        oRow.VOLUEDIT_WIDTH = 800
        ds.CONFIG_ARTIOS.AddCONFIG_ARTIOSRow(oRow)
        ' Overlay row given by position: the environment number, then STD, the class 14 and its
        ' label.
        ds.CONFIG_OVERLAYS.Rows.Add(oRow.NUM_CONFIG, "STD", 14, "14. Inside bleed outline")
        ' The field row takes the environment number. Once reloaded, it is found at order 1 of
        ' environment 1.
        Dim oChamp As dsConfigArtios0.CONFIG_CHAMPSRow = ds.CONFIG_CHAMPS.InitNewRow(oRow.NUM_CONFIG)
        oChamp.NOM_CHAMP = "Largeur"
        oChamp.CODE_ARTIOS = "L"
        oChamp.FOR_LAYOUT = True
        ds.CONFIG_CHAMPS.AddCONFIG_CHAMPSRow(oChamp)
        ' Both views keep only this environment's overlays and fields, which Save_Fichier writes
        ' together with the row.
        Dim sFiltre As String = "NUM_CONFIG = " & oRow.NUM_CONFIG
        Try
            Call New claDataConfigArtios(sRepertoire).Save_Fichier(oRow, New DataView(ds.CONFIG_OVERLAYS, sFiltre, "", DataViewRowState.CurrentRows),
                                                                   New DataView(ds.CONFIG_CHAMPS, sFiltre, "", DataViewRowState.CurrentRows))
            Dim dsLu As New dsConfigArtios0
            ' A second instance on the same folder loads into an empty dataset, so every value
            ' checked below was read back from disk.
            Call New claDataConfigArtios(sRepertoire).Load(dsLu)

            Dim oLu As dsConfigArtios0.CONFIG_ARTIOSRow = dsLu.CONFIG_ARTIOS.FindByNUM_CONFIG(1)
            Assert.Equal("Production", oLu.NOM_ENV)
            Assert.Equal("16001", oLu.ARTIOS_PORT)
            Assert.True(oLu.MFG_SEARCH)
            Assert.Equal(800, oLu.VOLUEDIT_WIDTH)
            ' CLASSE_OVERLAY compares equal to the integer 14, so the typed column survives the
            ' save and reload.
            Assert.Equal(14, CType(dsLu.CONFIG_OVERLAYS.Rows(0), dsConfigArtios0.CONFIG_OVERLAYSRow).CLASSE_OVERLAY)
            Dim oChampLu As dsConfigArtios0.CONFIG_CHAMPSRow = dsLu.CONFIG_CHAMPS.FindByNUM_CONFIGNUM_ORDER(1, 1)
            Assert.Equal("L", oChampLu.CODE_ARTIOS)
            Assert.True(oChampLu.FOR_LAYOUT)
        Finally
            If IO.Directory.Exists(sRepertoire) Then IO.Directory.Delete(sRepertoire, True)
        End Try
    End Sub

    <Fact>
    Public Sub Libelle_Et_Cle_De_L_Environnement_Ignorent_Le_Numero_Donne()
        Dim ds As New dsConfigArtios0
        Dim oRow As dsConfigArtios0.CONFIG_ARTIOSRow = ds.CONFIG_ARTIOS.InitNewRow()
        oRow.NOM_ENV = "Production"
        oRow.ID_STRING_CONFIG = "#srv#O#orcl#AB #01#"
        ds.CONFIG_ARTIOS.AddCONFIG_ARTIOSRow(oRow)

        ' Label lookup ignores case, so production matches Production. Passing the row's own
        ' number skips that row, so an environment does not clash with its own label, while 0
        ' skips none here.
        Assert.True(ds.CONFIG_ARTIOS.ExistsLibelle("production", 0))
        Assert.False(ds.CONFIG_ARTIOS.ExistsLibelle("Production", oRow.NUM_CONFIG))
        ' The key string is matched the same way: found with 0, and skipped when the number given
        ' is the row's.
        Assert.Same(oRow, ds.CONFIG_ARTIOS.FindByID_STRING_CONFIG("#srv#O#orcl#AB #01#", 0))
        Assert.Null(ds.CONFIG_ARTIOS.FindByID_STRING_CONFIG("#srv#O#orcl#AB #01#", oRow.NUM_CONFIG))
    End Sub

    <Fact>
    Public Sub Demande_Formatee_Et_Refus_De_VAS()
        Dim oProtocole As New claProtocoleClientArtios(New ClaLocalisation, "Tests") With {
            .VL1 = 2, .VL2 = 0, .VL3 = 3, .Id_Poste = "POSTE", .Id_User = "user", .Id_GUID = "guid"}
        Dim sMessage As String = Nothing
        Dim bAvertissement, bComplete As Boolean

        Dim sDemande As String = oProtocole.Format_Demande_Client("030302000009BOITE")
        ' Format_Demande_Client appends, each after a bar, the version VL1.VL2.VL3 (here 2.0.3),
        ' the workstation, the user and the GUID.
        Assert.Equal("030302000009BOITE|2.0.3|POSTE|user|guid", sDemande)
        ' False means the formatted request raises no error.
        Assert.False(oProtocole.Gestion_Erreur_Demande_Client(sDemande, sMessage))

        Dim sReponse As String = "?2001 (Environnement 009 inconnu)"
        ' A reply starting with ? counts as a refusal. It is complete and not a warning, its text
        ' is copied into sMessage, and the reply itself is left unchanged.
        oProtocole.Gestion_Reponse_Serveur(sReponse, sMessage, bAvertissement, bComplete)
        Assert.True(bComplete)
        Assert.False(bAvertissement)
        Assert.Contains("?2001 (Environnement 009 inconnu)", sMessage)
        Assert.Equal("?2001 (Environnement 009 inconnu)", sReponse)
    End Sub

End Class
