Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The start-up file sync of claWinMain, run as frmMain runs it (Initialiser_Application).
''' </summary>
Public Class SyncTests

    ''' <summary>
    ''' Registry section whose Emplacement value the test points at lCibleVoluEdit, where the sync
    ''' is expected to copy the VoluEdit program. The user's own value is saved first and put back
    ''' in Finally.
    ''' </summary>
    Private Const REG_SectionConfig As String = "Software\VB And VBA Program Settings\VoluEdit\Configuration"

    ''' <summary>
    ''' Creates the parent folder, writes the text, then sets the modification time. The time is set
    ''' last because writing the file changes it, and the sync compares these times.
    ''' </summary>
    Private Shared Sub Ecrire(ByVal p_Fichier As String, ByVal p_Texte As String, ByVal p_Date As Date)
        Directory.CreateDirectory(Path.GetDirectoryName(p_Fichier))
        File.WriteAllText(p_Fichier, p_Texte)
        File.SetLastWriteTime(p_Fichier, p_Date)
    End Sub

    <Fact>
    Public Sub Synchronisation_Copie_Les_Fichiers_Nouveaux_Et_Plus_Recents()
        Dim lRacine As String = Path.Combine(Path.GetTempPath(), "dnx_sync_" & Guid.NewGuid.ToString("N"))
        Dim lSource As String = Path.Combine(lRacine, "genero_source")
        Dim lCible As String = Path.Combine(lRacine, "genero_cible")
        Dim lSourceVoluEdit As String = Path.Combine(lRacine, "voluedit_source")
        Dim lCibleVoluEdit As String = Path.Combine(lRacine, "voluedit_cible")
        ' Every date is relative to a day ago, so both copies of a file lie in the past and differ
        ' only by the five hours set below.
        Dim lHier As Date = Now.AddDays(-1)

        Ecrire(Path.Combine(lSource, "nouveau.png"), "nouveau", lHier)
        ' This file sits in a subfolder the target lacks, so the copy must create sous as well.
        Ecrire(Path.Combine(lSource, "sous", "icone.ico"), "icone", lHier)
        Ecrire(Path.Combine(lSource, "recent.png"), "source recente", lHier)
        ' The target is five hours older than the source, so the source's text is expected to
        ' replace it.
        Ecrire(Path.Combine(lCible, "recent.png"), "cible ancienne", lHier.AddHours(-5))
        Ecrire(Path.Combine(lSource, "ancien.png"), "source ancienne", lHier.AddHours(-5))
        ' The target is newer than the source, so it is expected to stay as it is.
        Ecrire(Path.Combine(lCible, "ancien.png"), "cible recente", lHier)
        Ecrire(Path.Combine(lSourceVoluEdit, "voluedit.exe"), "programme", lHier)
        Directory.CreateDirectory(lCibleVoluEdit)

        Dim lCle As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_SectionConfig)
        Dim lAncienEmplacement As Object = lCle.GetValue("Emplacement")
        lCle.SetValue("Emplacement", lCibleVoluEdit)
        Try
            Dim lBag As New DranoNex.claBag
            With lBag.UserGlobalSettings
                .Genero_Update = True
                ' A source folder given with its final separator
                .Genero_Source_Directory = lSource & Path.DirectorySeparatorChar
                .Genero_Destination_Directory = lCible
                .VoluEdit_Update = True
                .VoluEdit_Update_Directory = lSourceVoluEdit
                .VoluEdit_Documents_Update = False
            End With
            Dim lWinMain As New DranoNex.claWinMain
            ' Initialiser_Application runs the sync with these settings and reports True. The
            ' server object is only handed over, never opened here.
            Assert.True(lWinMain.Initialiser_Application(lBag, New DranoNex.claServeurVMC(lBag)))

            Assert.Equal("nouveau", File.ReadAllText(Path.Combine(lCible, "nouveau.png")))
            Assert.Equal("icone", File.ReadAllText(Path.Combine(lCible, "sous", "icone.ico")))
            Assert.Equal("source recente", File.ReadAllText(Path.Combine(lCible, "recent.png")))
            Assert.Equal("cible recente", File.ReadAllText(Path.Combine(lCible, "ancien.png")))
            Assert.Equal("programme", File.ReadAllText(Path.Combine(lCibleVoluEdit, "voluedit.exe")))
        Finally
            ' Puts back the user's Emplacement, or removes the one the test added. False keeps
            ' DeleteValue from throwing when the value is already absent.
            If lAncienEmplacement Is Nothing Then lCle.DeleteValue("Emplacement", False) Else lCle.SetValue("Emplacement", lAncienEmplacement)
            lCle.Close()
            Directory.Delete(lRacine, True)
        End Try
    End Sub

End Class
