Imports System.IO
Imports CalreVo.Controls
Imports CalreVo.Kernel

''' <summary>
''' The configuration dialog (frmConfig) driven through its own controls, as the menu Configurer
''' opens it. The settings files of the test run are put back as they were after each test.
''' </summary>
Public Class ConfigTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temp folder with a GUID name, so runs cannot collide. The
    ''' folder is also the value typed into the observer editor and the Genero reference field, and
    ''' Dispose deletes it.
    ''' </summary>
    Private ReadOnly _Repertoire As String = Path.Combine(Path.GetTempPath(), "cfg_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' The path of the user global settings file, kept so the Annuler test can compare its bytes
    ''' before and after the dialog.
    ''' </summary>
    Private ReadOnly _Fichier_Utilisateur As String
    ''' <summary>
    ''' Maps each settings file path to its content before the test, or to Nothing when the file did
    ''' not exist yet; Dispose uses this map to undo whatever the dialog saved.
    ''' </summary>
    Private ReadOnly _Fichiers As New Dictionary(Of String, Byte())

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the snapshot below is taken again before every
    ''' test.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_Repertoire)
        Dim w_Utilisateur As New claXmlIniManager
        ' The two managers are loaded here only to learn the FilePath of the user file and the
        ' common file.
        w_Utilisateur.Load_UserFolderGlobal()
        _Fichier_Utilisateur = w_Utilisateur.FilePath
        Dim w_Commun As New claXmlIniManager
        w_Commun.Load_CommonFolder()
        For Each w_Fichier As String In {_Fichier_Utilisateur, w_Commun.FilePath}
            ' Nothing is stored for a missing file so that Dispose deletes a file the test
            ' created, rather than leaving it behind.
            _Fichiers(w_Fichier) = If(File.Exists(w_Fichier), File.ReadAllBytes(w_Fichier), Nothing)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each w_Fichier As KeyValuePair(Of String, Byte()) In _Fichiers
            ' A file that was absent before the test is deleted; any other file gets its saved
            ' bytes written back, undoing a Save done through the dialog.
            If w_Fichier.Value Is Nothing Then File.Delete(w_Fichier.Key) Else File.WriteAllBytes(w_Fichier.Key, w_Fichier.Value)
        Next
        ' The recursive delete also removes anything a test put inside the folder.
        Directory.Delete(_Repertoire, True)
    End Sub

    ''' <summary>
    ''' Opens the dialog in modification mode and shows it modelessly, so the test can drive its
    ''' controls and check Visible after OK.
    ''' </summary>
    Private Shared Function f_Ouvrir(ByVal p_Bag As claBag) As frmConfig
        Dim w_Form As New frmConfig(p_Bag)
        w_Form.Formulaire_Configurer(eModeSaisie.Modification)
        w_Form.Show()
        Return w_Form
    End Function

    ''' <summary>
    ''' Find with searchAllChildren True also reaches controls nested in tab pages or panels. Index
    ''' 0 throws when no control has that name, and DirectCast throws when the type differs, so a
    ''' renamed control fails the test at lookup.
    ''' </summary>
    Friend Shared Function f_Ctl(Of T As Control)(ByVal p_Form As Form, ByVal p_Nom As String) As T
        Return DirectCast(p_Form.Controls.Find(p_Nom, True)(0), T)
    End Function

    ''' <summary>
    ''' Nouveau of the observer list; the row editor gets the folder and the first installed printer
    ''' (Annuler when there is none), then OK.
    ''' </summary>
    Private Sub Observateur_Nouvelle_Ligne(ByVal p_Form As frmConfig)
        ' The tick handler runs on the UI thread and finds the observer editor through
        ' Application.OpenForms by its type, so it can fill the editor that the Nouveau click
        ' opens.
        Dim w_Timer As New Timer With {.Interval = 100}
        AddHandler w_Timer.Tick, Sub()
                                     Dim w_Editeur As Form = Application.OpenForms.OfType(Of frmConfigObservateur).FirstOrDefault
                                     If w_Editeur Is Nothing Then Exit Sub
                                     ' The timer is stopped before it acts, so a later tick cannot
                                     ' fill the editor a second time while it closes.
                                     w_Timer.Stop()
                                     f_Ctl(Of VSTextBox)(w_Editeur, "txt_Repertoire").BoxText = _Repertoire
                                     Dim w_Imprimante As VSComboBox = f_Ctl(Of VSComboBox)(w_Editeur, "cbo_Imprimante")
                                     ' With no installed printer the list is empty, so Annuler
                                     ' closes the editor and no row is added.
                                     If w_Imprimante.Items.Count = 0 Then
                                         f_Ctl(Of Button)(w_Editeur, "btn_Annuler").PerformClick()
                                     Else
                                         ' The first printer is chosen, and the observer test
                                         ' expects the saved row to name InstalledPrinters(0).
                                         w_Imprimante.SelectedIndex = 0
                                         f_Ctl(Of Button)(w_Editeur, "btn_OK").PerformClick()
                                     End If
                                 End Sub
        w_Timer.Start()
        f_Ctl(Of ToolStrip)(p_Form, "ts_bar_ListeObservateur").Items("ts_btn_ListeObservateur_Nouveau").PerformClick()
        ' The timer is disposed only once the Nouveau click has returned.
        w_Timer.Dispose()
    End Sub

    <Fact>
    Public Sub OK_Enregistre_Les_Reglages_Relus_Par_Un_Nouveau_claUserGlobalSettings()
        Dim w_Bag As New claBag
        Using w_Form As frmConfig = f_Ouvrir(w_Bag)
            f_Ctl(Of VSCheckBox)(w_Form, "chk_Config_Utilisateur").Checked = True
            f_Ctl(Of VSTextBox)(w_Form, "txt_Nom_Societe").BoxText = "Société Essai"
            f_Ctl(Of VSCheckBox)(w_Form, "chk_Num_Port_Serveur").Checked = True
            f_Ctl(Of VSTextBox)(w_Form, "txt_Num_Port_Serveur").BoxText = "15123"
            f_Ctl(Of RadioButton)(w_Form, "rad_OpenOffice").Checked = True
            f_Ctl(Of VSCheckBox)(w_Form, "chk_Genero_Maj").Checked = True
            f_Ctl(Of VSTextBox)(w_Form, "txt_Genero_Reference").BoxText = _Repertoire
            ' OK saves and hides the dialog, which the Visible check below confirms.
            f_Ctl(Of Button)(w_Form, "btn_OK").PerformClick()
            Assert.False(w_Form.Visible)
        End Using

        ' A new claUserGlobalSettings over w_Bag.Local reads the settings again from what was
        ' saved, so the assertions check what OK wrote and not the bag's values in memory. For
        ' example, "15123" typed in the port zone must come back as the integer 15123.
        Dim w_Relu As New claUserGlobalSettings(w_Bag.Local)
        Assert.True(w_Relu.Vmc_User_Settings)
        Assert.Equal("Société Essai", w_Relu.Vmc_Nom_Societe)
        Assert.Equal(15123, w_Relu.Vmc_Listening_port)
        Assert.Equal(eLogiciel.OpenOfficeCalc, w_Relu.Tableur_Logiciel)
        Assert.True(w_Relu.Genero_Update)
        Assert.Equal(_Repertoire, w_Relu.Genero_Source_Directory)
    End Sub

    <Fact>
    Public Sub Ligne_Observateur_Ajoutee_Par_La_Liste_Est_Enregistree()
        Dim w_Bag As New claBag
        Using w_Form As frmConfig = f_Ouvrir(w_Bag)
            f_Ctl(Of VSCheckBox)(w_Form, "chk_Config_Utilisateur").Checked = True
            Observateur_Nouvelle_Ligne(w_Form)
            f_Ctl(Of Button)(w_Form, "btn_OK").PerformClick()
            ' Observateur_Modifie reports True after OK when a row was added through the list.
            Assert.True(w_Form.Observateur_Modifie)
        End Using

        Dim w_Relu As New claUserGlobalSettings(w_Bag.Local)
        ' Single throws if no row or several rows hold this folder. The folder is unique to this
        ' test instance, so the row must come from this run. The mask "*.pdf" was never typed, so
        ' it is the value the editor gives by default.
        Dim w_Ligne As dsConfigObservateur0.dtConfigObservateurRow = w_Relu.dsConfigObservateur.dtConfigObservateur.Rows.Cast(Of dsConfigObservateur0.dtConfigObservateurRow).Single(Function(r) r.directory = _Repertoire)
        Assert.Equal("*.pdf", w_Ligne.file_mask)
        Assert.Equal(System.Drawing.Printing.PrinterSettings.InstalledPrinters(0), w_Ligne.printer_name)
    End Sub

    <Fact>
    Public Sub Annuler_Laisse_Le_Fichier_Et_Defait_La_Liste()
        Dim w_Bag As New claBag
        w_Bag.UserGlobalSettings.Vmc_User_Settings = True
        ' The file is saved first so it exists with known content; its bytes and the row count
        ' below are the baseline that Annuler must keep.
        Assert.True(w_Bag.UserGlobalSettings.Save())
        Dim w_Avant As Byte() = File.ReadAllBytes(_Fichier_Utilisateur)
        Dim w_Nb_Lignes As Integer = w_Bag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur.Rows.Count

        Using w_Form As frmConfig = f_Ouvrir(w_Bag)
            f_Ctl(Of VSTextBox)(w_Form, "txt_Nom_Societe").BoxText = "Société Annulée"
            Observateur_Nouvelle_Ligne(w_Form)
            ' Annuler must leave both the file bytes and the in-memory observer table unchanged,
            ' even though the company name was edited and a row was added through the editor.
            f_Ctl(Of Button)(w_Form, "btn_Annuler").PerformClick()
            Assert.False(w_Form.Observateur_Modifie)
        End Using

        Assert.Equal(w_Avant, File.ReadAllBytes(_Fichier_Utilisateur))
        Assert.Equal(w_Nb_Lignes, w_Bag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur.Rows.Count)
    End Sub

    <Fact>
    Public Sub Une_Case_Decochee_Bloque_Ses_Zones_Et_Le_Port_Revient_Au_Defaut()
        Using w_Form As frmConfig = f_Ouvrir(New claBag)
            Dim w_Case_Port As VSCheckBox = f_Ctl(Of VSCheckBox)(w_Form, "chk_Num_Port_Serveur")
            Dim w_Port As VSTextBox = f_Ctl(Of VSTextBox)(w_Form, "txt_Num_Port_Serveur")
            w_Case_Port.Checked = True
            w_Port.BoxText = "15123"
            Assert.False(w_Port.ReadOnly)
            ' Unchecking the box makes the port zone read-only and puts back "15000", even though
            ' "15123" was typed.
            w_Case_Port.Checked = False
            Assert.True(w_Port.ReadOnly)
            Assert.Equal("15000", w_Port.BoxText)

            Dim w_Case_VoluEdit As VSCheckBox = f_Ctl(Of VSCheckBox)(w_Form, "chk_VoluEdit_Documents")
            w_Case_VoluEdit.Checked = False
            Assert.True(f_Ctl(Of VSTextBox)(w_Form, "txt_VoluEdit_Catalogues").ReadOnly)
            w_Case_VoluEdit.Checked = True
            Assert.False(f_Ctl(Of VSTextBox)(w_Form, "txt_VoluEdit_Catalogues").ReadOnly)
            ' Annuler closes the dialog without saving anything.
            f_Ctl(Of Button)(w_Form, "btn_Annuler").PerformClick()
        End Using
    End Sub

End Class
