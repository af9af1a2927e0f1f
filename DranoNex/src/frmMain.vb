' Main window of the application, built around a tray icon: the constructor creates the shared bag
' of business objects, opens the server, starts the file watcher and its purge timer, and then
' either shows the window or minimizes it to the tray. Menu and tray-popup handlers call the
' Action_ methods, and server and watcher events feed the status bar and the console. Closing the
' window normally only hides it; the full shutdown in Formulaire_Terminer runs only on a confirmed
' tray Quit, a system shutdown or when Arret_GDC_TSE is set. The watcher purge is marshalled from
' the timer onto the UI thread before it runs.
Imports CalreVo.Kernel
Imports DranoNex.Asy
Imports System.IO
Imports System.Threading

Public Class frmMain

#Region "Constantes"

    ''' <summary>
    ''' Signature with no arguments that is shared by the Artios open and close delegates below.
    ''' </summary>
    Public Delegate Sub Delegate_Serveur()
    '
#End Region

#Region "Variables"

    ''' <summary>
    ''' Shared context built in Formulaire_Initialiser and handed to every child form and business
    ''' object; _oLocal is taken from it.
    ''' </summary>
    Private _oBag As claBag
    Private _oLocal As ClaLocalisation
    Private _oWinMain As claWinMain
    Private _oServeurVMC As claServeurVMC
    Private _oObservateur As claObservateur
    Private _oWinTimer As claWinTimer
    '
    Private _pop_Quitter_clic As Boolean = False
    ''' <summary>
    ''' Set by the File menu close item; FormClosing resets it but never reads it, so that item only
    ''' hides the window to the tray.
    ''' </summary>
    Private _mnu_Quitter_clic As Boolean = False
    ''' <summary>
    ''' Set just before Environment.Exit when startup fails, so that FormClosing skips confirmation
    ''' and shutdown work.
    ''' </summary>
    Private _Arret_Immediat As Boolean = False
    ''' <summary>
    ''' When true, FormClosing runs Formulaire_Terminer directly, with no confirmation and no hiding
    ''' to the tray.
    ''' </summary>
    Private _Arret_GDC_TSE As Boolean = False
    '
    Public Delegate_Artios_OpenForm As Delegate_Serveur
    Public Delegate_Artios_CloseForm As Delegate_Serveur
    ''' <summary>
    ''' Only set by Artios_OpenForm, so Artios_CloseForm needs an earlier open call.
    ''' </summary>
    Private w_frmArtios As frmArtios
    '
#End Region

#Region "Proprietes"

    Public Property Arret_GDC_TSE() As Boolean
        Get
            Return _Arret_GDC_TSE
        End Get
        Set(ByVal value As Boolean)
            _Arret_GDC_TSE = value
        End Set
    End Property

#End Region

#Region "Formulaire - Initialisation"

    Private Shared _DefInstance As frmMain
    ''' <summary>
    ''' Returns Nothing before construction or once the form is disposed, so callers must test the
    ''' result before using it.
    ''' </summary>
    Public Shared ReadOnly Property DefInstance() As frmMain
        Get
            If _DefInstance Is Nothing OrElse _DefInstance.IsDisposed Then
                Return Nothing
            End If
            Return _DefInstance
        End Get
    End Property


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _DefInstance = Me

        ' The error handler is attached before Formulaire_Initialiser, so exceptions raised on the
        ' UI thread during the rest of startup are already routed to it.
        _oWinMain = New claWinMain
        AddHandler Application.ThreadException, AddressOf _oWinMain.OnApplicationError

        Formulaire_Initialiser()


    End Sub

    Public Sub Formulaire_Initialiser()

        '#### Initialiser les objets metier
        _oBag = New claBag
        ' Localisation comes from the bag, so the bag must be built before any text is read.
        _oLocal = _oBag.Local
        _oBag.frmMain = Me
        ' The server, watcher and timer all get the same bag, and it already points back to this
        ' form.
        _oServeurVMC = New claServeurVMC(_oBag)
        _oObservateur = New claObservateur(_oBag)
        _oWinTimer = New claWinTimer(_oBag)
        ' --
        Formulaire_Mettre_A_jour_Barre_Status_Port()
        bar_Status_pan_1.Text = _oLocal.GetText(Asy.IdRes, "_#0000", "Démarrage en cours...")

        ' Ajouter les handlers des objets metiers
        AddHandler _oServeurVMC.StatusChanged, AddressOf Formulaire_Mettre_A_jour_Barre_Status_Serveur
        ' Handlers are attached before Initialiser_Application and Formulaire_Configurer open the
        ' server and start the watcher, so their first events are caught.
        AddHandler _oObservateur.SendMessage, AddressOf Observateur_Send_Message

        '#### Initialiser la culture
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(_oLocal.Language)

        '#### Delegates
        Delegate_Artios_OpenForm = AddressOf Artios_OpenForm
        ' Delegates are assigned before the startup check because Initialiser_Application receives
        ' the server and may reach this form.
        Delegate_Artios_CloseForm = AddressOf Artios_CloseForm

        '#### Control Program Arguments
        If _oWinMain.Initialiser_Application(_oBag, _oServeurVMC) = False Then
            ' Flag first, then exit: if FormClosing runs during the exit, it returns at once
            ' instead of prompting or tearing down.
            _Arret_Immediat = True
            Environment.Exit(0)
        Else
            ' --- Continuer le chargement
            '
        End If

        '#### Localiser
        Formulaire_Localiser()

        '#### Configurer
        Formulaire_Configurer()

        '#### Initialiser le fenetre
        If _oWinMain.Argument_Background Then
            ' Shows the form and then minimizes it; SizeChanged then hides it, leaving only the
            ' tray icon.
            Me.Show()
            FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            ShowInTaskbar = False
            WindowState = FormWindowState.Minimized
        Else
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            ShowInTaskbar = True
            WindowState = FormWindowState.Normal
        End If

    End Sub

    ''' <summary>
    ''' Sets menu and tray texts from resource keys with French fallbacks; %1 is replaced by the
    ''' extra argument, for example "A propos de DranoNex". Keys _#0001, _#0015 and _#0016 are used
    ''' twice on purpose, with different suffixes.
    ''' </summary>
    Private Sub Formulaire_Localiser()

        With _oLocal
            '
            ts_pop_Main.Text = "DranoNex..."
            ts_pop_Config.Text = .GetText(Asy.IdRes, "_#0001", "Configurer") & "..."
            ts_pop_Apropos.Text = .GetText(Asy.IdRes, "_#0003", "A propos de %1", "DranoNex") & "..."
            ts_pop_Quitter.Text = .GetText(Asy.IdRes, "_#0004", "Quitter")
            '
            NotifyIcon.Text = "DranoNex"
            mnut_Fichier.Text = .GetText(Asy.IdRes, "_#0005", "Fichier")
            mnu_Configuration.Text = .GetText(Asy.IdRes, "_#0001", "Configurer") & "..."
            mnu_Console.Text = .GetText(Asy.IdRes, "_#0006", "Console") & "..."
            mnu_AfficherJournalActivite.Text = .GetText(Asy.IdRes, "_#0365", "Voir le journal d'activité") & "..."
            mnu_ModeVerbeux.Text = .GetText(Asy.IdRes, "_#0366", "Mode verbeux")
            mnu_Quitter.Text = .GetText(Asy.IdRes, "_#0008", "Fermer")
            '
            mnut_Edition.Text = .GetText(Asy.IdRes, "_#0009", "Artios")
            mnu_VoirEtude.Text = .GetText(Asy.IdRes, "_#0010", "Voir une étude générée") & "..."
            mnu_VoirStandard.Text = .GetText(Asy.IdRes, "_#0011", "Voir un standard généré") & "..."
            '
            mnut_Maint.Text = .GetText(Asy.IdRes, "_#0012", "Maintenance")
            mnu_Maint_Datasets.Text = .GetText(Asy.IdRes, "_#0013", "Visualiser les datasets") & "..."
            mnu_TestProtocole.Text = .GetText(Asy.IdRes, "_#0014", "Test du protocole") & "..."
            '
            mnu_Doc_VMC_Admin.Text = .GetText(Asy.IdRes, "_#0015", "Voir la documentation administrateur") & " DranoNex..."
            mnu_Doc_VMC_User.Text = .GetText(Asy.IdRes, "_#0016", "Voir la documentation utilisateur") & " DranoNex..."
            mnu_Doc_VAS_Admin.Text = .GetText(Asy.IdRes, "_#0015", "Voir la documentation administrateur") & " Volume Artios Server..."
            mnu_Doc_VAS_User.Text = .GetText(Asy.IdRes, "_#0016", "Voir la documentation utilisateur") & " Volume Artios Server..."
            mnu_ReadMe.Text = .GetText(Asy.IdRes, "_#0367", "Voir les notes de mise à jour") & "..."
            mnu_APropos.Text = .GetText(Asy.IdRes, "_#0017", "A propos") & "..."
            '
            mnu_Site_Volume.Text = .GetText(Asy.IdRes, "_#0368", "Ouvrir le site Web de Northwind Logiciel") & "..."
            mnu_Site_Extranet.Text = .GetText(Asy.IdRes, "_#0369", "Ouvrir le site Web de l'Extranet Northwind Logiciel") & "..."
            mnu_Site_FTP2.Text = .GetText(Asy.IdRes, "_#0370", "Ouvrir le site FTP de Northwind Logiciel") & "..."
            '
        End With
    End Sub

    '-------------------------------------------------------------------------------
    ' FONCTION : Formulaire_Configurer
    ' Description : Configurer le formulaire avec les parametres systeme
    ' ------------------------------------------------------------------------------
    Public Function Formulaire_Configurer() As Boolean

        '#### Titre
        Formulaire_Mettre_A_Jour_Titre()

        '#### Barre Status
        Formulaire_Mettre_A_Jour_Barre_Status_Mode()

        '#### Menu
        mnut_Maint.Visible = False

        '#### Load artios config
        If _oBag.UserGlobalSettings.Artios_Enable Then
            ' The Artios configuration is loaded into the bag's dataset only when the user
            ' settings enable it; otherwise that dataset is left as it is.
            Dim w_artios_config As New Volume_Artios_Server.claDataConfigArtios(_oBag.UserGlobalSettings.Artios_Config_Directory)
            w_artios_config.Load(_oBag.dsConfigArtios)
        End If

        '#### Ouverture du serveur VMC
        _oServeurVMC.Serveur_Ouvrir()


        '#### Demarrer l'observateur de fichier
        _oObservateur.Demarrer_Surveillance()

        '#### Handler du timer de purge des fichiers
        AddHandler _oWinTimer.Declenchement_Purge_Observateur, AddressOf Observateur_Purge_Timer_Declenchement

        '#### Demarrage du timer 
        _oWinTimer.Demarrer()

        '#### Menu
        mnut_Edition.Visible = False
        ' The Edition and Maintenance menus are hidden here, so their handlers below are reachable
        ' only if something shows them again.
        mnu_VoirEtude.Visible = False
        mnu_VoirStandard.Visible = False
        '
        Return True
    End Function

    ''' <summary>
    ''' Tears down in the reverse order of startup: the timer stops first so that no purge fires
    ''' while the watcher is stopping, then handlers are detached, and the server is closed last.
    ''' </summary>
    Private Sub Formulaire_Terminer()

        '#### Arret du timer
        _oWinTimer.Arreter()
        'Remove Handler WinTimer
        Try : RemoveHandler _oWinTimer.Declenchement_Purge_Observateur, AddressOf Observateur_Purge_Timer_Declenchement : Catch : End Try

        '#### Arreter l'observateur de fichiers
        _oObservateur.Arreter_Surveillance()

        '#### Remove Handler des objets metiers
        Try
            RemoveHandler _oObservateur.SendMessage, AddressOf Observateur_Send_Message
            RemoveHandler _oServeurVMC.StatusChanged, AddressOf Formulaire_Mettre_A_jour_Barre_Status_Serveur
        Catch
        End Try

        '#### Fermer serveur VMC
        _oServeurVMC.Serveur_Fermer()
        ' The field is set to Nothing after closing, so any later handler that uses _oServeurVMC
        ' will fail.
        _oServeurVMC = Nothing

        '#### Retirer l'icône de la zone de notification (sous Mono, sinon son finaliseur bloque la sortie)
        NotifyIcon.Dispose()
        '
    End Sub

    Private Sub Formulaire_Mettre_A_Jour_Titre()
        ' Uses only the major and minor version parts; version 3.2 gives "DranoNex 3.2".
        Text = "DranoNex " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
    End Sub

#End Region

#Region "Formulaire - Actualisation"

    ''' <summary>
    ''' Example: with the server open on port 5000, the French fallback gives "Port 5000 ouvert :".
    ''' </summary>
    Public Sub Formulaire_Mettre_A_jour_Barre_Status_Port()

        If _oServeurVMC.Serveur_Ouvert Then
            bar_Status_pan_0.Text = _oLocal.GetText(Asy.IdRes, _
                "_#0019", "Port %1 ouvert", CStr(_oServeurVMC.Numero_Port)) & " :"
        Else
            bar_Status_pan_0.Text = _oLocal.GetText(Asy.IdRes, "_#0020", "Port fermé") & " :"
        End If
    End Sub

    ''' <summary>
    ''' StatusChanged handler: it refreshes the port panel too, because a status change may mean the
    ''' port was opened or closed.
    ''' </summary>
    Public Sub Formulaire_Mettre_A_jour_Barre_Status_Serveur(ByVal sender As Object, ByRef e As VMCStatusEventArgs)
        Formulaire_Mettre_A_jour_Barre_Status_Port()
        bar_Status_pan_1.Text = e.Status
    End Sub

    ''' <summary>
    ''' Keeps the VERBEUX panel and the menu check mark in step with the saved trace setting.
    ''' </summary>
    Public Sub Formulaire_Mettre_A_Jour_Barre_Status_Mode()
        If _oBag.UserGlobalSettings.Mode_Trace Then
            bar_Status_pan_3.Text = "[ " & _oLocal.GetText(Asy.IdRes, "_#0371", "VERBEUX") & " ]"
            ' Menu
            mnu_ModeVerbeux.Checked = True
        Else
            bar_Status_pan_3.Text = ""
            ' Menu
            mnu_ModeVerbeux.Checked = False
        End If
    End Sub

#End Region

#Region "Gestion Form"

    ''' <summary>
    ''' Each call builds a new form and overwrites w_frmArtios, so Artios_CloseForm closes only the
    ''' most recent one.
    ''' </summary>
    Private Sub Artios_OpenForm()
        ' --
        w_frmArtios = New frmArtios(_oBag, _oServeurVMC)
        w_frmArtios.Show()
        w_frmArtios.BringToFront()

    End Sub

    Private Sub Artios_CloseForm()
        ' --
        w_frmArtios.Close()
    End Sub

#End Region

#Region "Actions"

    Public Sub Action_Configurer()

        '#### Module config
        Dim w_frm As New frmConfig(_oBag)
        ' The dialog is modal, so the change flag read below is final once it returns.
        w_frm.Formulaire_Configurer(eModeSaisie.Modification)
        w_frm.ShowDialog()

        '#### Traiter les changements
        If w_frm.Observateur_Modifie Then
            ' --
            _oObservateur.Arreter_Surveillance()
            ' The watcher is restarted only when the configuration form reports a watcher change,
            ' so that it rereads its settings.
            _oObservateur.Demarrer_Surveillance()
        End If

        '
        w_frm.Dispose()
    End Sub

    Private Sub Action_Afficher_Journal_Activite()
        ' -- Instancier l'objet pour la gestion du produit
        Dim w_AutoUpdater As New claAutoUpdate

        ' Checks for the log file first so that the user sees a message instead of an attempt to
        ' open a missing file.
        If My.Computer.FileSystem.FileExists(_oBag.Journal.CheminFichier) = False Then
            Dim w_Message_Titre As String = _oLocal.GetText(Asy.IdRes, "_#0372", "Journal d'activité")
            Dim w_Message_TexteC As String = _oLocal.GetText(Asy.IdRes, "_#0373", "Le journal d'activité n'a pas encore été créé.")
            MsgBox(w_Message_TexteC, MsgBoxStyle.Information, w_Message_Titre)
        Else
            _oBag.Journal.AfficherJournal()
        End If

    End Sub

    Private Sub Action_Afficher_Apropos()

        '#### Instancier des objets pour l'ecran
        Dim co_LicenceManager As New CalreVo.Kernel.claLicenceManager
        With co_LicenceManager
            .Nom_Produit = "DranoNex"
            ' Builds major.minor.revision.build, with the revision taken from a resource string
            ' instead of the assembly version.
            .Nom_Version = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Resources.Revision & "." & My.Application.Info.Version.Build
            .LIC_NbParties = 0
        End With

        '#### Creation de la fenetre
        Dim w_VS_frm_lic As New CalreVo.Kernel.frmAProposDe(co_LicenceManager, False)
        With w_VS_frm_lic
            .Texte_Copyright = "2009-" & Today.Year.ToString
            .DicUrl.Add(co_LicenceManager.Nom_Produit, "www.software-vendor.example")
            .Logo = My.Resources.resImages.vmc64
            .IconPng = My.Resources.resImages.vmc64
        End With
        w_VS_frm_lic.ShowDialog()
        ' Forms shown with ShowDialog are not disposed when they close, so it is done here by
        ' hand.
        w_VS_frm_lic.Dispose()

    End Sub

    ''' <summary>
    ''' Path is StartupPath\ + p_Fichier + language + p_Extension; with Language "en" and
    ''' ("doc\VMC_User_", ".pdf") it tries doc\VMC_User_en.pdf, then doc\VMC_User_fr.pdf, and if
    ''' neither exists the message names the fr path.
    ''' </summary>
    Private Sub Action_Ouvrir_Doc(ByVal p_Fichier As String, ByVal p_Extension As String)
        ' -- Determiner si fichier existe
        Dim w_File As String = Application.StartupPath & "\" & p_Fichier & _oLocal.Language & p_Extension
        If My.Computer.FileSystem.FileExists(w_File) Then
            ' -- Lancer le  programme
            Try
                ' Launch failures, for example no program for the extension, are ignored silently.
                Process.Start(w_File)
            Catch

            End Try
        Else
            ' Si fichier dans la langue n'existe pas, utiliser le document Francais
            w_File = Application.StartupPath & "\" & p_Fichier & "fr" & p_Extension
            If My.Computer.FileSystem.FileExists(w_File) Then
                ' -- Lancer le  programme
                Try
                    Process.Start(w_File)
                Catch

                End Try
            Else
                MsgBox(_oLocal.GetText(Asy.IdRes, "_#0025", "Le fichier de documentation '%1' n'existe pas.", w_File), MsgBoxStyle.Exclamation, "DranoNex")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The new value is saved before the panel is refreshed, so
    ''' Formulaire_Mettre_A_Jour_Barre_Status_Mode reads the updated setting.
    ''' </summary>
    Public Sub Action_Basculer_Mode_Trace()
        '
        _oBag.UserGlobalSettings.Switch_And_Save_Mode_Trace(Not _oBag.UserGlobalSettings.Mode_Trace)
        '
        Formulaire_Mettre_A_Jour_Barre_Status_Mode()
        '
        If _oBag.UserGlobalSettings.Mode_Trace Then
            mnu_ModeVerbeux.Checked = True
            ' The change is written to the server console so that it appears in the running trace.
            _oServeurVMC.Console_Ecrire_Info(_oLocal.GetText(Asy.IdRes, "_#0383", "Mode verbeux activé"))
        Else
            mnu_ModeVerbeux.Checked = False
            _oServeurVMC.Console_Ecrire_Info(_oLocal.GetText(Asy.IdRes, "_#0384", "Mode verbeux désactivé"))
        End If
    End Sub

#End Region

#Region "Actions"

    ''' <summary>
    ''' Routes watcher messages: level "I" marked verbose goes to the screen trace only, any other
    ''' "I" goes to the screen and the log, and every other level goes through
    ''' Console_Ecrire_Message with its level. Exceptions are swallowed so the watcher never sees
    ''' errors from the display.
    ''' </summary>
    Private Sub Observateur_Send_Message(ByVal sender As Object, ByRef e As VMCMessageEventArgs)
        Try
            If e.Niveau = "I" Then
                ' Info
                If e.Verbeux Then
                    ' Message verbeux (ecran uniquement)
                    _oServeurVMC.Console_Ecrire_Trace(e.Message)
                Else
                    ' Message info (ecran et journal)
                    _oServeurVMC.Console_Ecrire_Info_Journal(e.Message)
                End If
            Else
                ' Message erreur ( toujours avec journal systeme)
                _oServeurVMC.Console_Ecrire_Message(e.Message, e.Niveau)
            End If
        Catch
            ' ne rien faire
        End Try
    End Sub

#End Region

#Region "Menu - Fichier"

    Private Sub mnu_Configuration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Configuration.Click
        '#### Module config
        Action_Configurer()
    End Sub

    Private Sub mnu_Console_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Console.Click
        ' Each click opens a separate, modeless console that is linked to the same server.
        Dim w_Console As New frmConsole(_oBag)
        w_Console.Formulaire_Configurer(_oServeurVMC)
        w_Console.Icon = Me.Icon
        w_Console.Show()
    End Sub

    Private Sub mnu_AfficherJournalActivite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_AfficherJournalActivite.Click
        '
        Action_Afficher_Journal_Activite()
        '
    End Sub

    Private Sub mnu_ModeVerbeux_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_ModeVerbeux.Click
        '
        Action_Basculer_Mode_Trace()
        '
    End Sub

    ''' <summary>
    ''' Only sets its flag; FormClosing treats this like the window close box, hiding to the tray
    ''' and cancelling the close.
    ''' </summary>
    Private Sub mnu_Quitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Quitter.Click
        ' --
        _mnu_Quitter_clic = True

        Me.Close()
    End Sub

    Private Sub mnu_APropos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_APropos.Click
        Action_Afficher_Apropos()
    End Sub


    Private Sub mnu_Doc_VMC_User_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Doc_VMC_User.Click
        ' Each documentation entry passes a path prefix that ends in an underscore, so
        ' Action_Ouvrir_Doc can append the language code.
        Action_Ouvrir_Doc("doc\VMC_User_", ".pdf")
    End Sub

    Private Sub mnu_Doc_VMC_Admin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Doc_VMC_Admin.Click
        Action_Ouvrir_Doc("doc\VMC_Admin_", ".pdf")
    End Sub

    Private Sub mnu_Doc_VAS_User_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Doc_VAS_User.Click
        Action_Ouvrir_Doc("doc\VAS_User_", ".pdf")
    End Sub

    Private Sub mnu_Doc_VAS_Admin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Doc_VAS_Admin.Click
        Action_Ouvrir_Doc("doc\VAS_Admin_", ".pdf")
    End Sub


    Private Sub mnu_Site_Volume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Site_Volume.Click
        claWebClient.Atteindre_URL("www.software-vendor.example")
    End Sub

    Private Sub mnu_Site_Extranet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Site_Extranet.Click
        claWebClient.Atteindre_URL("extranet.software-vendor.example")
    End Sub

    Private Sub mnu_Site_FTP2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Site_FTP2.Click
        Dim w_Url As String = "ftp://ftp2.software-vendor.example/downloads/"
        Try
            ' Lets the system open the FTP address with its default handler; any failure shows a
            ' generic error box.
            Process.Start(w_Url)
        Catch ex As Exception
            MsgBox("Une erreur s'est produite dans la communication avec votre navigateur web.", MsgBoxStyle.Critical, "Sytem error")
        End Try
    End Sub


    Private Sub mnu_ReadMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_ReadMe.Click
        Action_Ouvrir_Doc("ReadMe_Update_", ".txt")
    End Sub

#End Region

#Region "Formulaire - Evenements"

    ''' <summary>
    ''' Ctrl+F10 is a keyboard shortcut for the same toggle as the Mode verbeux menu item.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '
        If e.Control AndAlso e.KeyCode = Keys.F10 Then
            Action_Basculer_Mode_Trace()
        End If
        '
    End Sub

    ''' <summary>
    ''' Decision order: Arret_GDC_TSE shuts down at once; _Arret_Immediat skips everything; a system
    ''' shutdown tears down with no prompt; a tray Quit asks for confirmation; any other close, such
    ''' as the close box or File &gt; Fermer, is cancelled and the window is hidden to the tray.
    ''' Both click flags are reset whenever the close is cancelled.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '
        Try
            '
            If _Arret_GDC_TSE Then
                '
                Formulaire_Terminer()
                '
            Else
                '
                ' -- On peut abandonner la fermeture imminente du PC dans certains cas
                If _Arret_Immediat Then
                    ' Leaving here also skips Formulaire_Terminer, because the process is already
                    ' exiting after a failed startup.
                    Exit Sub
                End If
                '
                If e.CloseReason <> CloseReason.WindowsShutDown Then
                    ' -- Redesigner le formulaire sous forme de Toolbar
                    If _pop_Quitter_clic Then
                        ' Only the tray popup Quit reaches this prompt; "No" cancels the close and
                        ' clears both flags so that a later close starts fresh.
                        If MsgBox(_oLocal.GetText(Asy.IdRes, "_#0018", "Voulez-vous quitter %1 ?", "DranoNex"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "DranoNex") = MsgBoxResult.Yes Then
                            'Fermer l'application ...
                            Formulaire_Terminer()
                        Else
                            'Annuler la fermeture ...
                            e.Cancel = True
                            _mnu_Quitter_clic = False
                            _pop_Quitter_clic = False
                        End If
                    Else
                        ' Minimizing triggers SizeChanged, which hides the window, so it stays
                        ' available only through the tray icon.
                        FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
                        ShowInTaskbar = False
                        WindowState = FormWindowState.Minimized
                        ' --
                        e.Cancel = True
                        _mnu_Quitter_clic = False
                        _pop_Quitter_clic = False
                    End If
                Else
                    'Arret du systeme ...
                    Formulaire_Terminer()
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Every minimize, whether by the user or by code, hides the form, so the taskbar never shows a
    ''' minimized window.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Undoes the tray state: the dialog border comes back and the form is shown before WindowState
    ''' is set to Normal.
    ''' </summary>
    Private Sub NotifyIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseDoubleClick
        ' -- Redesigner le formulaire normalement
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.Show()
        ShowInTaskbar = True
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub ts_pop_main_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_pop_Main.Click
        ' -- Redesigner le formulaire normalement
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.Show()
        ShowInTaskbar = True
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub ts_pop_config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_pop_Config.Click
        '
        Action_Configurer()
        '
    End Sub

    Private Sub ts_pop_APropos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_pop_Apropos.Click
        Action_Afficher_Apropos()
    End Sub

    ''' <summary>
    ''' Only this flag leads FormClosing to ask for confirmation and then run the real shutdown.
    ''' </summary>
    Private Sub ts_pop_Quitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_pop_Quitter.Click
        ' --
        _pop_Quitter_clic = True

        Me.Close()
    End Sub

#End Region

#Region "Menu - Edition"

    Private Sub mnu_VoirEtude_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_VoirEtude.Click
        Dim w_Dialog As New OpenFileDialog()
        w_Dialog.Title = _oLocal.GetText(Asy.IdRes, "_#0026", "Choisissez l'étude à visualiser")
        w_Dialog.Filter = "Artios Design (*.ard)|*.ard|Artios Manufacturing Layout (*.mfg)|*.mfg"
        '
        If w_Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim w_Nom_Du_Fichier As String = w_Dialog.FileName
            ' Shows only the chosen path in a message box; the file itself is not opened.
            MsgBox(w_Nom_Du_Fichier)
        End If
    End Sub

    ''' <summary>
    ''' Depth-first recursive search for p_Design_Name, starting at p_Design_Path and stopping at
    ''' the first match. Because the path is ByRef and updated before each recursion, a file in
    ''' root\A\B leaves p_Design_Path as root\A\B when it returns True.
    ''' </summary>
    Private Function Rechercher_Etude_Avec_Extension(ByRef p_Design_Path As String, ByRef p_Design_Name As String) As Boolean
        '
        Dim w_Trouve As Boolean = False
        '
        If Not File.Exists(Path.Combine(p_Design_Path, p_Design_Name)) Then
            ' -- Rechercher  dans les -ssdossiers
            Try
                For Each w_SubFolder As String In Directory.GetDirectories(p_Design_Path)
                    p_Design_Path = w_SubFolder
                    w_Trouve = Rechercher_Etude_Avec_Extension(p_Design_Path, p_Design_Name)
                    If w_Trouve Then Exit For
                Next
            Catch ex As Exception
                ' Errors from listing folders, such as access denied, are shown to the user and
                ' end the search at that level.
                MsgBox(ex.Message)
            End Try
        Else
            w_Trouve = True
        End If
        '
        Return w_Trouve
    End Function

    Private Sub mnu_TestProtocole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_TestProtocole.Click
        Dim w_Frm As New frmTestProtocole()
        ' Fields are set before Show so that the test form has the bag and the server from its
        ' first event.
        w_Frm._oBag = _oBag
        w_Frm._oServeurVMC = _oServeurVMC
        w_Frm.Show()
    End Sub

#End Region

#Region "Menu - Maintenance"

    ' Forcer l'application a faire un crash-test pour tester 
    ' la remontee des anomalies non rattrapees
    Private Sub CrashTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrashTestToolStripMenuItem.Click
        ' Thrown on the UI thread, so it reaches the Application.ThreadException handler attached
        ' in the constructor.
        Throw New Exception("[MODE MAINTENANCE] CRASH TEST")
    End Sub

#End Region

#Region "Timer - Observateur"

    Public Delegate Sub Observateur_Purge_Timer_Delegate(ByVal p_frm As frmMain)

    ''' <summary>
    ''' The purge timer can fire on another thread; if so, the call goes back through Invoke and
    ''' runs on the UI thread, where InvokeRequired is False and the purge runs.
    ''' </summary>
    Public Sub Observateur_Purge_Timer_ThreadSafe(ByVal p_frm As frmMain)
        If p_frm.InvokeRequired Then
            Dim w_delegate As New Observateur_Purge_Timer_Delegate(AddressOf Observateur_Purge_Timer_ThreadSafe)
            Invoke(w_delegate, New Object() {Me})
        Else
            _oObservateur.Purger_Repertoires()
        End If
    End Sub

    ''' <summary>
    ''' Handler for the timer's purge event, attached in Formulaire_Configurer and detached in
    ''' Formulaire_Terminer.
    ''' </summary>
    Private Sub Observateur_Purge_Timer_Declenchement()
        Observateur_Purge_Timer_ThreadSafe(Me)
    End Sub

#End Region

End Class
