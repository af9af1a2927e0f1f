' Runs the startup sequence of DranoNex. Initialiser_Application takes the shared settings objects
' from a claBag, reads the command line and writes the opening journal lines. It then mirrors
' newer files from configured source folders into the VoluEdit and Genero folders. The background
' flag set from the command line decides throughout whether a progress form is shown, so
' f_Lire_ArgumentLigneCommande must run before f_Synchroniser_Fichiers. f_Synchroniser does the
' per-folder work and reports every failure through claServeurVMC instead of throwing, while
' OnApplicationError is a separate thread-exception handler that shows an error form and can end
' the process.
Imports System.IO
Imports Microsoft.Win32

Public Class claWinMain

#Region "Membres privés"

    ''' <summary>
    ''' Set by Initialiser_Application and Nothing until then, which is why OnApplicationError tests
    ''' it before reading version and user data.
    ''' </summary>
    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings
    Private _oUserSettings As claUserGlobalSettings
    ''' <summary>
    ''' Supplies every message written to the console and to the progress form, each looked up by a
    ''' resource key with a fallback text.
    ''' </summary>
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    Private _oServeurVMC As claServeurVMC
    ''' <summary>
    ''' Created only when not in background mode and at least one update flag is set; every use
    ''' below is guarded by the same background test.
    ''' </summary>
    Private _frmProgression As frmProgression
    ''' <summary>
    ''' Starts as True, so Argument_Background reads True until f_Lire_ArgumentLigneCommande has
    ''' reset and recomputed it.
    ''' </summary>
    Private _Argument_Background As Boolean = True

#End Region '================================================================================

#Region "Membres publics"

    ''' <summary>
    ''' Declared without a type, so it returns Object and callers receive a boxed Boolean.
    ''' </summary>
    ReadOnly Property Argument_Background()
        Get
            Return _Argument_Background
        End Get
    End Property

#End Region '=============================================================================

#Region "Constantes"

    ''' <summary>
    ''' Key under HKEY_CURRENT_USER read by f_Synchroniser_Fichiers; each of the next four constants
    ''' is a value name in it that gives one VoluEdit target folder.
    ''' </summary>
    Const REG_SectionConfig As String = "Software\VB And VBA Program Settings\VoluEdit\Configuration"
    Const REG_Emplacement As String = "Emplacement"
    Const REG_RacineCats As String = "Racine_Catalogues"
    Const REG_RacineDocs As String = "Racine_Documents"
    Const REG_RacineEdis As String = "Racine_Editions"

#End Region '================================================================================

#Region "Méthodes publiques"

    ''' <summary>
    ''' Stores the bag's sub-objects in fields first because every later step reads them. The order
    ''' of the remaining steps matters: the instance GUID must exist before the journal line that
    ''' prints it, and the background flag must be read before synchronisation decides whether to
    ''' show a form. Returns True whenever it completes, because file errors are logged rather than
    ''' returned.
    ''' </summary>
    Function Initialiser_Application(ByVal p_Bag As claBag, ByVal p_ServeurVMC As claServeurVMC) As Boolean

        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _oUserSettings = _oBag.UserGlobalSettings
        _oServeurVMC = p_ServeurVMC

        ' A fresh identifier on each start, printed in the first journal line so that entries of
        ' one run can be told apart.
        _oBag.GlobalInfo.GUID = Guid.NewGuid.ToString

        ' Charger les différents paramètres
        f_Lire_ArgumentLigneCommande()
        f_Init_Textes_recurents()
        f_Ecrire_Premiers_Messages_Journal()

        ' Runs last and synchronously, so the caller waits until all file copies are done.
        f_Synchroniser_Fichiers()

        Initialiser_Application = True

    End Function

    ''' <summary>
    ''' Handler for unhandled UI-thread exceptions. The form receives whatever identity and mail
    ''' settings exist, and keeps empty strings and port 0 while the bag is not yet set. The process
    ''' ends only if the user picks Abort or if building or showing the form fails; otherwise
    ''' control returns and the application keeps running.
    ''' </summary>
    Public Sub OnApplicationError(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Dim l_ArretAppli As Boolean = False
        Try

            Dim l_frmErreur As New CalreVo.Kernel.frmErreur()
            l_frmErreur.AppName = "DranoNex"
            If _oBag IsNot Nothing Then l_frmErreur.Version = _oBag.GlobalInfo.VL1 & "." & _oBag.GlobalInfo.VL2 & "." & _oBag.GlobalInfo.VL3
            l_frmErreur.Organisation = ""
            l_frmErreur.SmtpServer = ""
            l_frmErreur.SmtpPort = 0
            l_frmErreur.AdminName = ""
            l_frmErreur.AdminEmail = ""
            l_frmErreur.UserName = ""
            l_frmErreur.UserEmail = ""

            If _oBag IsNot Nothing Then
                l_frmErreur.Organisation = _oBag.UserGlobalSettings.Vmc_Nom_Societe
                ' Falls back to "machine\account", built from the Environment values captured in
                ' the user profile.
                If _oBag.UserGlobalSettings.Vmc_User_Name.Length > 0 Then
                    l_frmErreur.UserName = _oBag.UserGlobalSettings.Vmc_User_Name
                Else
                    l_frmErreur.UserName = _oBag.UserProfile.Id_Poste & "\" & _oBag.UserProfile.Id_User
                End If
                l_frmErreur.UserEmail = _oBag.UserGlobalSettings.Vmc_User_eMail

                l_frmErreur.SmtpServer = _oBag.UserGlobalSettings.Vmc_SMTP_Server
                l_frmErreur.SmtpPort = _oBag.UserGlobalSettings.Vmc_SMTP_NumPort
            End If

            l_frmErreur.Formulaire_Configurer(e.Exception)
            If l_frmErreur.ShowDialog() = Windows.Forms.DialogResult.Abort Then
                l_ArretAppli = True
            End If
            l_frmErreur = Nothing

        Catch ex As Exception
            ' The nested Finally makes sure the process is stopped even when the message box
            ' itself cannot be shown.
            Try
                MessageBox.Show("Application Fatal error : " & e.Exception.ToString, "Fatal error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                l_ArretAppli = True
            End Try

        Finally
            ' Reached after both the normal path and the failing path, so the notify icon is
            ' disposed and End is reached in every case that asked to stop.
            If l_ArretAppli Then
                ' Sous Mono, une icône de notification non libérée bloque la fin du processus
                If frmMain.DefInstance IsNot Nothing Then frmMain.DefInstance.NotifyIcon.Dispose()
                End
            End If
        End Try

    End Sub '=================================================================

#End Region '================================================================================

#Region "Méthodes privées"

    ''' <summary>
    ''' Every argument is scanned, so a later argument cannot undo an earlier one. Matching ignores
    ''' case and only checks the prefix, so "/Background=1" and "/minimized" also count.
    ''' </summary>
    Private Sub f_Lire_ArgumentLigneCommande()
        ' Reset before the loop so that a start without arguments shows the progress form, even
        ' though the field was initialised to True.
        _Argument_Background = False

        For Each l_Argument As String In My.Application.CommandLineArgs
            If l_Argument.ToLower.StartsWith("/background") Then
                ' Modifier les variables de sorte que le programme puisse être démarré
                ' silencieusement en arrière-plan
                _Argument_Background = True

            ElseIf l_Argument.ToLower.StartsWith("/minimize") Then
                ' Modifier les variables de sorte que le démarrage puisse s'effectuer avec
                ' la fenêtre minimisée ("_Argument_Background" sert aussi pour la minimisation)
                _Argument_Background = True

            End If
        Next l_Argument
    End Sub '=================================================================

    Private Sub f_Ecrire_Premiers_Messages_Journal()
        Dim l_txt As String

        _oServeurVMC.Console_Ecrire_Info_Journal(StrDup(50, "-"c))

        l_txt = "Démarrage de DranoNex v" & _oBag.GlobalInfo.VL1 & "." & _oBag.GlobalInfo.VL2 & "." & _oBag.GlobalInfo.VL3 & "." & My.Application.Info.Version.Build
        l_txt = l_txt & " (Id Instance = " & _oBag.GlobalInfo.GUID & ")"
        _oServeurVMC.Console_Ecrire_Info_Journal(l_txt)

        If _oBag.UserGlobalSettings.Mode_Trace Then
            _oServeurVMC.Console_Ecrire_Info(_oLocal.GetText(Asy.IdRes, "_#0383", "Mode verbeux activé"))
        End If

        If Not String.IsNullOrEmpty(_oBag.GlobalSettings.VMC_Version_Client_Relais) Then
            _oServeurVMC.Console_Ecrire_Info(_oLocal.GetText(Asy.IdRes, "_#0390", "Compatibilité avec client relais version %1 activée", _oBag.GlobalSettings.VMC_Version_Client_Relais))
        End If
    End Sub '========================================================================

    ''' <summary>
    ''' Has an empty body, so calling it has no effect.
    ''' </summary>
    Private Sub f_Init_Textes_recurents()
        ' Pour l'instant: ne rien faire.

    End Sub '=================================================================

#End Region '=============================================================================

#Region "Traitements Synchronisation Fichiers"

    ''' <summary>
    ''' Does nothing when none of the three update flags is set. Each enabled kind maps one
    ''' configured source folder to one local folder with a file pattern: the program uses *.exe;
    ''' documents, catalogues and editions use *.dve, *.cve and *.eve; Genero takes all files. The
    ''' VoluEdit targets come from the registry, and both Genero folders come from user settings.
    ''' </summary>
    Private Sub f_Synchroniser_Fichiers()

        Dim oReg As New CalreVo.Kernel.ClaRegistryBase

        If _oUserSettings.VoluEdit_Update _
        OrElse _oUserSettings.VoluEdit_Documents_Update _
        OrElse _oUserSettings.Genero_Update Then
            ' The progress form is created only here, before any f_Synchroniser call, because
            ' f_Synchroniser uses it whenever the flag is False.
            If Not _Argument_Background Then
                _frmProgression = New frmProgression(_oBag)
                _frmProgression.Show()
                _frmProgression.Refresh()
            End If

            If _oUserSettings.VoluEdit_Update OrElse _oUserSettings.VoluEdit_Documents_Update Then
                _oServeurVMC.Console_Ecrire_Info(_oLocal.GetText(Asy.IdRes, "_#0327", "Mise à jour automatique des fichiers Voluedit"))
            End If

            Dim l_RepertoireProgrammeSource As String
            Dim l_RepertoireDocumentsSource As String
            Dim l_RepertoireCatalogues As String
            Dim l_RepertoireEditionSource As String

            If _oUserSettings.VoluEdit_Update Then
                If Not _Argument_Background Then
                    _frmProgression.Afficher_Etat(_oLocal.GetText(Asy.IdRes, "_#0328", "Mise à jour du programme VoluEdit"))
                End If
                ' ReadValue receives "" as its default, so a missing registry value yields an
                ' empty target and f_Synchroniser then returns without copying or logging.
                l_RepertoireProgrammeSource = oReg.ReadValue(Registry.CurrentUser, REG_SectionConfig, REG_Emplacement, "")
                f_Synchroniser(_oUserSettings.VoluEdit_Update_Directory, l_RepertoireProgrammeSource, "*.exe")
            End If

            If _oUserSettings.VoluEdit_Documents_Update Then
                l_RepertoireDocumentsSource = oReg.ReadValue(Registry.CurrentUser, REG_SectionConfig, REG_RacineDocs, "")
                l_RepertoireCatalogues = oReg.ReadValue(Registry.CurrentUser, REG_SectionConfig, REG_RacineCats, "")
                l_RepertoireEditionSource = oReg.ReadValue(Registry.CurrentUser, REG_SectionConfig, REG_RacineEdis, "")

                If Not _Argument_Background Then
                    _frmProgression.Afficher_Etat(_oLocal.GetText(Asy.IdRes, "_#0329", "Synchronisation des documents VoluEdit"))
                End If
                f_Synchroniser(_oUserSettings.VoluEdit_DVE_Update_Directory, l_RepertoireDocumentsSource, "*.dve")

                If Not _Argument_Background Then
                    _frmProgression.Afficher_Etat(_oLocal.GetText(Asy.IdRes, "_#0330", "Synchronisation des catalogues VoluEdit"))
                End If
                f_Synchroniser(_oUserSettings.VoluEdit_CVE_Update_Directory, l_RepertoireCatalogues, "*.cve")

                If Not _Argument_Background Then
                    _frmProgression.Afficher_Etat(_oLocal.GetText(Asy.IdRes, "_#0331", "Synchronisation des éditions VoluEdit"))
                End If
                f_Synchroniser(_oUserSettings.VoluEdit_EVE_Update_Directory, l_RepertoireEditionSource, "*.eve")

            End If

            If _oUserSettings.Genero_Update Then
                _oServeurVMC.Console_Ecrire_Info(_oLocal.GetText(Asy.IdRes, "_#0332", "Mise à jour automatique des fichiers Genero"))

                If Not _Argument_Background Then
                    _frmProgression.Afficher_Etat(_oLocal.GetText(Asy.IdRes, "_#0333", "Synchronisation des images et icônes Genero"))
                End If
                f_Synchroniser(_oUserSettings.Genero_Source_Directory, _oUserSettings.Genero_Destination_Directory, "*.*")
            End If


            ' The form is disposed but the field keeps its reference; nothing later in this class
            ' uses it again.
            If Not _Argument_Background Then
                _frmProgression.Hide()
                _frmProgression.Dispose()
            End If
        End If
    End Sub '========================================================================

    ''' <summary>
    ''' Mirrors one folder tree in one direction: every file matching p_Fichier in the source and
    ''' its subfolders is copied to the same relative path under the destination when the target is
    ''' absent or older. At the target, nothing is deleted except a file about to be replaced.
    ''' Errors are logged per file, so one failure does not stop the rest.
    ''' </summary>
    Private Sub f_Synchroniser(ByVal p_Repertoire_Source As String, ByVal p_Repertoire_Destination As String, Optional ByVal p_Fichier As String = "*.*")
        Dim l_RepertoireCible As String = ""
        Dim l_FichierSource As String = ""
        Dim l_FichierCible As String = ""
        Dim l_Tableau_Fichiers() As String
        Dim l_DateModifCible As Date
        Dim l_Txt_Erreur As String = ""
        Dim l_CheminCible As String = ""

        If Not _Argument_Background Then
            ' Called before the empty-path check, so the bar is reset even for a folder that is
            ' then skipped.
            _frmProgression.Barre_Progression(0, 100)
        End If

        ' Empty paths count as "not configured" and are skipped silently, unlike the missing
        ' folders below, which are logged as errors.
        If String.IsNullOrEmpty(p_Repertoire_Source) OrElse String.IsNullOrEmpty(p_Repertoire_Destination) Then
            Return
        End If

        If Not My.Computer.FileSystem.DirectoryExists(p_Repertoire_Source) Then
            _oServeurVMC.Console_Ecrire_Erreur(_oLocal.GetText(Asy.IdRes, "_#0334", "Synchronisation impossible : le répertoire source n'existe pas"))
            l_Txt_Erreur = "Répertoire source = " & p_Repertoire_Source
            _oServeurVMC.Console_Ecrire_Pile_Erreur_Trace(l_Txt_Erreur)
            Return
        End If

        If Not My.Computer.FileSystem.DirectoryExists(p_Repertoire_Destination) Then
            _oServeurVMC.Console_Ecrire_Erreur(_oLocal.GetText(Asy.IdRes, "_#0335", "Synchronisation impossible : le répertoire destination n'existe pas"))
            l_Txt_Erreur = "Répertoire destination = " & p_Repertoire_Destination
            _oServeurVMC.Console_Ecrire_Pile_Erreur_Trace(l_Txt_Erreur)
            Return
        End If

        ' Lire les fichiers source
        l_Tableau_Fichiers = Directory.GetFiles(p_Repertoire_Source, p_Fichier, SearchOption.AllDirectories)

        If Not _Argument_Background Then
            ' Passes the number of matched files to the form; when nothing matches, the loop below
            ' does nothing.
            _frmProgression.Barre_Progression(1, l_Tableau_Fichiers.Length)
        End If

        For Each l_FichierSource In l_Tableau_Fichiers
            Dim l_ModifierFichierCible As Boolean = False

            ' Déterminer le fichier cible : seul le début du chemin, le répertoire source (avec ou
            ' sans séparateur final), est retiré
            l_RepertoireCible = p_Repertoire_Destination & Path.GetDirectoryName(l_FichierSource).Substring(p_Repertoire_Source.TrimEnd("\"c, "/"c).Length)
            l_FichierCible = Path.GetFileName(l_FichierSource)
            l_CheminCible = Path.Combine(l_RepertoireCible, l_FichierCible)

            ' Si le fichier existe déjà, déterminer si la date du fichier source est plus récente que la date du fichier cible
            If My.Computer.FileSystem.FileExists(l_CheminCible) Then
                ' Only a strictly newer source replaces the target. Equal or older timestamps
                ' leave the target untouched, so a rerun copies only files changed since.
                If FileDateTime(l_FichierSource) > FileDateTime(l_CheminCible) Then
                    l_ModifierFichierCible = True
                    ' supprimer le fichier cible
                    Try
                        Kill(l_CheminCible)
                    Catch ex As Exception
                        ' If the old target cannot be deleted, the copy is skipped, logged, and the
                        ' old file remains.
                        l_ModifierFichierCible = False
                        _oServeurVMC.Console_Ecrire_Erreur(_oLocal.GetText(Asy.IdRes, "_#0337", "Impossible de copier le fichier : %1", l_FichierCible))
                        l_Txt_Erreur = "Fichier cible  = " & l_CheminCible & vbCrLf & "Erreur = " & ex.Message
                        _oServeurVMC.Console_Ecrire_Pile_Erreur_Trace(l_Txt_Erreur)
                    End Try
                End If
            Else
                ' Le fichier cible n'existe pas : le créer
                If Not My.Computer.FileSystem.DirectoryExists(l_RepertoireCible) Then
                    ' Créer le répertoire
                    Try
                        MkDir(l_RepertoireCible)
                    Catch ex As Exception
                        _oServeurVMC.Console_Ecrire_Erreur(_oLocal.GetText(Asy.IdRes, "_#0336", "Impossible de créer un sous-dossier"))
                        l_Txt_Erreur = "Chemin = " & l_RepertoireCible & vbCrLf & "Erreur = " & ex.Message
                        _oServeurVMC.Console_Ecrire_Pile_Erreur_Trace(l_Txt_Erreur)
                    End Try
                End If
                ' Set even when the folder could not be created; the copy then fails and is logged
                ' by the copy step below.
                l_ModifierFichierCible = True
            End If

            If l_ModifierFichierCible Then
                Try
                    ' A copy error is logged with both paths, and the loop goes on with the next
                    ' file.
                    FileCopy(l_FichierSource, l_CheminCible)
                Catch ex As Exception
                    _oServeurVMC.Console_Ecrire_Erreur(_oLocal.GetText(Asy.IdRes, "_#0337", "Impossible de copier le fichier : %1", l_FichierCible))
                    l_Txt_Erreur = "Fichier source = " & l_FichierSource & vbCrLf & "Fichier cible  = " & l_CheminCible & vbCrLf & "Erreur = " & ex.Message
                    _oServeurVMC.Console_Ecrire_Pile_Erreur_Trace(l_Txt_Erreur)
                End Try
            End If

            If Not _Argument_Background Then
                ' Called once per file, after the copy attempt, whether or not the copy succeeded.
                _frmProgression.Barre_Progression(2, 100)
            End If
        Next l_FichierSource
    End Sub '========================================================================

#End Region '=============================================================================

End Class '=====================================================================
