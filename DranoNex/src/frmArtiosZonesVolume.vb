' Presents a modal picker where the user chooses one data field from two fixed groups, and returns
' that field's internal identifier in the public _Zone_Volume. The constructor sets localized
' captions, then fills two dictionaries that map each localized label to an identifier, then
' builds a two-level tree from those labels. The dictionaries must therefore be filled before the
' tree is built. OK, Annuler, Escape and a double-click all end in Close. OnClosing then uses the
' OK flag to tell acceptance from cancellation, and turns the selected child node back into an
' identifier by looking up its text in its root's dictionary.
Imports CalreVo.Kernel


Public Class frmArtiosZonesVolume
    Private _FormulaireCharge As Boolean = False
    Private _SaisieEnregistree As Boolean = False
    Private _ModeSaisie As eModeSaisie
    Private _Btn_OK_clic As Boolean = False
    Private _Btn_Escape_clic As Boolean = False
    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings
    Private _oLocal As ClaLocalisation
    ''' <summary>
    ''' Keys are the localized labels shown in the tree; values are the field identifiers returned
    ''' to the caller. The label is the only link from a tree node back to its identifier, so each
    ''' label must be unique within its dictionary.
    ''' </summary>
    Private _Zones_Devis_Std As New Dictionary(Of String, String)
    Private _Zones_Devis_Ond As New Dictionary(Of String, String)

    ''' <summary>
    ''' Read by the caller after the dialog closes. It starts as the value passed to the constructor
    ''' and is rewritten only when OnClosing runs with the OK flag set and a child node selected.
    ''' </summary>
    Public _Zone_Volume As String = ""

    Public Sub New(ByVal p_Bag As claBag, ByVal p_Zone_Volume As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings

        ' Only stored here; no node is preselected from it.
        _Zone_Volume = p_Zone_Volume

        Formulaire_Localiser()
        Formulaire_Initialiser()
        Formulaire_Agencer()

    End Sub


    Private Sub Formulaire_Localiser()

        btn_OK.Text = _oLocal.GetText(IdRes, "_#0104", "OK")                ' OK
        btn_Annuler.Text = _oLocal.GetText(IdRes, "_#0088", "Annuler")      ' Annuler
        Me.Text = _oLocal.GetText(IdRes, "_#0205", "Zones disponibles dans VoluPack")      ' Zones disponibles dans VoluPack

    End Sub

    Private Sub Formulaire_Initialiser()

        ' Clearing first means a second call does not hit Add with labels already present, which
        ' would throw ArgumentException.
        _Zones_Devis_Std.Clear()
        _Zones_Devis_Ond.Clear()

        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0206", "Présence de dorure"), "devis_standard.dorure")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0207", "Présence de gaufrage"), "devis_standard.gaufrage")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0208", "Présence de fenêtrage"), "devis_standard.fenetrage")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0209", "Présence de collage"), "devis_standard.collage")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0210", "Nombre de couleurs au recto"), "devis_standard.nb_couleurs_recto")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0211", "Nombre de couleurs au verso"), "devis_standard.nb_couleurs_verso")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0212", "Machine d'impression recto"), "devis_standard.machine_impression_recto")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0213", "Machine d'impression verso"), "devis_standard.machine_impression_verso")
        ' These twelve entries share one resource key and differ only by the argument, so the
        ' localized text must include that argument. If two calls yielded the same label, Add
        ' would throw.
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"1"}), "devis_standard.z1")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"2"}), "devis_standard.z2")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"3"}), "devis_standard.z3")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"4"}), "devis_standard.z4")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"5"}), "devis_standard.z5")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"6"}), "devis_standard.z6")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"7"}), "devis_standard.z7")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"8"}), "devis_standard.z8")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"9"}), "devis_standard.z9")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"10"}), "devis_standard.z10")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"11"}), "devis_standard.z11")
        _Zones_Devis_Std.Add(_oLocal.GetText(IdRes, "_#0214", "Donnée calculée Ecma n°%1", {"12"}), "devis_standard.z12")


        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0215", "Code fefco dessus"), "devis_onduleur.fefco_dessus")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0216", "Code fefco dessous"), "devis_onduleur.fefco_dessous")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0217", "Numéro de fiche technique"), "devis_onduleur.fiche_technique")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0218", "Cahier des charges"), "devis_onduleur.cahier_charges")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0219", "Cannelure inversée"), "devis_onduleur.cannelure_inversee")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0220", "Code complexité de découpe"), "devis_onduleur.complexe_decoupe")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0221", "Code complexité d'outil"), "devis_onduleur.complexe_outil")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0222", "Poids unitaire net"), "devis_onduleur.poids_unitaire_net")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0223", "Longueur de sciage par plaque"), "devis_onduleur.long_sciage_plaque")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0224", "Présence de points d'attache"), "devis_onduleur.points_attache")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0225", "Présence de jonction"), "devis_onduleur.presence_jonction")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0226", "Code jonction"), "devis_onduleur.jonction")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0227", "Largeur de la patte de jonction"), "devis_onduleur.largeur_patte")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0228", "Code patte intérieure/extérieure"), "devis_onduleur.patte_int_ext")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0229", "Prolongement patte dessus"), "devis_onduleur.patte_dessus")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0230", "Prolongement patte dessous"), "devis_onduleur.patte_dessous")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0231", "Code de position patte"), "devis_onduleur.position_patte")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0232", "Numéro de plan de palettisation"), "devis_onduleur.plan_palettisation")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0233", "Nombre d'articles par colis"), "devis_onduleur.articles_colis")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0234", "Code spécification de colisage"), "devis_onduleur.specification_colisage")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0235", "Nombre d'articles conditionnés"), "devis_onduleur.articles_conditionnes")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0236", "Nombre de palettes utilisées/conditionnées"), "devis_onduleur.palettes_utilisees")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0237", "Nombre de gerbages"), "devis_onduleur.gerbages")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0238", "Code spécification de cerclage"), "devis_onduleur.specification_cerclage")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0407", "Nombre de couleurs d'impression"), "devis_onduleur.nombre_couleurs")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0402", "Code gamme"), "devis_onduleur.code_gamme")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0403", "Code gamme recherché à partir du libellé"), "devis_onduleur.code_gamme_de_libelle")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0404", "Libellé de la gamme"), "devis_onduleur.libelle_gamme")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0405", "Code famille technique (PF)"), "devis_onduleur.fam_technique")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0406", "Code sous-famille technique (PF)"), "devis_onduleur.sfm_technique")
        ' As with the computed-data entries, the ten statistic codes share one resource key and
        ' rely on the argument to keep their labels distinct.
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {1}), "devis_onduleur.code_statistique_1")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {2}), "devis_onduleur.code_statistique_2")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {3}), "devis_onduleur.code_statistique_3")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {4}), "devis_onduleur.code_statistique_4")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {5}), "devis_onduleur.code_statistique_5")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {6}), "devis_onduleur.code_statistique_6")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {7}), "devis_onduleur.code_statistique_7")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {8}), "devis_onduleur.code_statistique_8")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {9}), "devis_onduleur.code_statistique_9")
        _Zones_Devis_Ond.Add(_oLocal.GetText(IdRes, "_#0408", "Code statistique %1", {10}), "devis_onduleur.code_statistique_10")

    End Sub

    ''' <summary>
    ''' Root node 0 holds the _Zones_Devis_Std labels and root node 1 the _Zones_Devis_Ond labels.
    ''' OnClosing picks the dictionary from the root's Index, so the order of these two Nodes.Add
    ''' calls must match that test.
    ''' </summary>
    Private Sub Formulaire_Agencer()

        Dim oNoeud As New TreeNode
        Dim Zone_Devis As String = ""

        ' Nodes.Add returns the node it creates, so oNoeud now points at the new root and the
        ' children below are added under it.
        oNoeud = tre_ZonesVolume.Nodes.Add(_oLocal.GetText(IdRes, "_#0239", "Devis multi-métiers"))       ' Devis multi-métiers

        For Each Zone_Devis In _Zones_Devis_Std.Keys
            oNoeud.Nodes.Add(Zone_Devis)
        Next

        ' Expanding the group shows every field label at once, so the user doesn't have to open
        ' the group first.
        oNoeud.ExpandAll()

        oNoeud = tre_ZonesVolume.Nodes.Add(_oLocal.GetText(IdRes, "_#0240", "Devis onduleur"))             ' Devis onduleur

        For Each Zone_Devis In _Zones_Devis_Ond.Keys
            oNoeud.Nodes.Add(Zone_Devis)
        Next

        oNoeud.ExpandAll()


    End Sub

    ''' <summary>
    ''' Sets DialogResult for every way the form closes. Example: the user selects "Code fefco
    ''' dessus" under the second root and clicks OK. Parent.Index is 1, so the lookup in
    ''' _Zones_Devis_Ond puts "devis_onduleur.fefco_dessus" into _Zone_Volume and the result is OK.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Dim Succes As Boolean = False

        ' Annuler, Escape and the window's close box all reach this point with the flag False. The
        ' result is Cancel and _Zone_Volume keeps its value. e.Cancel is never set, so the form
        ' closes on every path.
        If Not _Btn_OK_clic Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        ' A root node has no Parent. Selecting a group heading, or nothing at all, therefore gives
        ' Cancel even after OK.
        If tre_ZonesVolume.SelectedNode IsNot Nothing AndAlso tre_ZonesVolume.SelectedNode.Parent IsNot Nothing Then

            If tre_ZonesVolume.SelectedNode.Parent.Index = 0 Then
                ' TryGetValue writes straight into _Zone_Volume through its ByRef argument. If the
                ' label is not found, it sets _Zone_Volume to Nothing before returning False.
                Succes = _Zones_Devis_Std.TryGetValue(tre_ZonesVolume.SelectedNode.Text, Me._Zone_Volume)
            Else
                Succes = _Zones_Devis_Ond.TryGetValue(tre_ZonesVolume.SelectedNode.Text, Me._Zone_Volume)
            End If

            ' Succes is True only when the selected label was found in the dictionary chosen by
            ' the parent's Index.
            If Succes Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    ''' <summary>
    ''' The flag must be set before Close, because Close raises OnClosing, which reads it.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        _Btn_OK_clic = True
        Me.Close()
    End Sub

    Private Sub btn_Annuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Annuler.Click
        ' Cancellation comes from _Btn_OK_clic staying False, which OnClosing turns into
        ' DialogResult.Cancel.
        _Btn_Escape_clic = True
        Me.Close()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape closes the dialog the same way as Annuler; all other keys are ignored here.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            _Btn_Escape_clic = True
            Me.Close()
        End If
    End Sub

    Private Sub tre_ZonesVolume_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tre_ZonesVolume.DoubleClick

        ' Only a field node closes the dialog; double-clicking a category root, or empty space
        ' before any node is selected, does not.
        If tre_ZonesVolume.SelectedNode IsNot Nothing AndAlso tre_ZonesVolume.SelectedNode.Parent IsNot Nothing Then
            ' Sets the same flag as OK, so OnClosing resolves the double-clicked node exactly as
            ' it would after the OK button.
            _Btn_OK_clic = True
            Me.Close()
        End If

    End Sub

End Class
