' Shows a read-only two-column grid of properties for an ArtiosCAD generation, built from a shared
' bag and a parent form's client and reference count. The constructor localises the grid and
' builds the row styles first, then fills the rows. Some value cells are styled as links. Moving
' the mouse over such a cell sets a shared flag and a hand cursor, and a click on it launches the
' path shown in the cell. Link cells are recognised only by their blue fore colour, so the loading
' code and the mouse handlers depend on each other through that colour.
Imports System.ComponentModel
Imports System.Drawing
Imports System
Imports CalreVo.Kernel
Imports System.Windows

Public Class frmArtiosProprietes

    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    Private _oClientArtios As claClientArtios
    ''' <summary>
    ''' Number of numbered references taken from the parent form. Zero means only the base design
    ''' (reference 0) is listed.
    ''' </summary>
    Private _Nb_References As Integer = 0
    Private _StyleLigneTitre As DataGridViewCellStyle
    Private _StyleLignePropriete As DataGridViewCellStyle
    Private _StyleCellLien As DataGridViewCellStyle
    ''' <summary>
    ''' Set by the mouse-move handler and read by the click handler, so a click opens a file only if
    ''' the pointer last moved over a link cell.
    ''' </summary>
    Private _CelluleLien As Boolean = False

    ''' <summary>
    ''' Instanciation du formulaire
    ''' </summary>
    Public Sub New(ByVal p_Bag As claBag, ByVal p_frmArtios As frmArtios)
        InitializeComponent()
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _oClientArtios = p_frmArtios.ClientArtios
        _Nb_References = p_frmArtios.Nb_References

        ' The order matters: the styles built in Formulaire_Initialiser must exist before
        ' Formulaire_Charger assigns them to rows, or the rows would get no style.
        Call Formulaire_Initialiser()
        Call Formulaire_Localiser()
        Call Formulaire_Charger()

    End Sub
    ''' <summary>
    ''' Initialiser le formulaire
    ''' </summary>
    Public Sub Formulaire_Initialiser()
        Call Formulaire_Proprietes_Init_Grille()

        _StyleLigneTitre = New DataGridViewCellStyle
        _StyleLigneTitre.BackColor = Color.Azure
        ' The fonts reuse the grid's own font name and size and change only the style, so the
        ' title rows stand out without resizing the rows.
        _StyleLigneTitre.Font = New Font(gri_Proprietes.Font.Name, gri_Proprietes.Font.Size, FontStyle.Bold Or FontStyle.Underline)

        _StyleLignePropriete = New DataGridViewCellStyle
        _StyleLignePropriete.BackColor = Color.White
        _StyleLignePropriete.Font = New Font(gri_Proprietes.Font.Name, gri_Proprietes.Font.Size, FontStyle.Regular)

        _StyleCellLien = New DataGridViewCellStyle
        _StyleCellLien.BackColor = Color.White
        _StyleCellLien.Font = New Font(gri_Proprietes.Font.Name, gri_Proprietes.Font.Size, FontStyle.Underline)
        ' The blue fore colour is also the marker that gri_Proprietes_CellMouseMove tests to
        ' detect a link cell, so changing it here disables the links.
        _StyleCellLien.ForeColor = Color.Blue

    End Sub

    ''' <summary>
    ''' Initialisation de la grille des propriétés
    ''' </summary>
    Private Sub Formulaire_Proprietes_Init_Grille()
        Me.gri_Proprietes.ColumnCount = 2
        With Me.gri_Proprietes
            With .Columns(0)
                .Name = _oLocal.GetText(Asy.IdRes, "_#0078", "Libellé")
                .SortMode = DataGridViewColumnSortMode.NotSortable
                ' The label column is fixed at 220 pixels and the value column fills the remaining
                ' width.
                .Width = 220
                .Resizable = DataGridViewTriState.False
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            End With
            With .Columns(1)
                .Name = _oLocal.GetText(Asy.IdRes, "_#0030", "Valeur")
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            .SelectionMode = Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .AllowUserToOrderColumns = False
            ' With no placeholder new row, RowCount - 1 in the row-adding helpers is always the
            ' row just added.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .MultiSelect = False
            .Dock = DockStyle.Fill
            .ReadOnly = True
        End With
    End Sub

    ''' <summary>
    ''' Localisation du formulaire
    ''' </summary>
    Private Sub Formulaire_Localiser()
        ' The product name is passed as the argument for the %1 placeholder in the caption text.
        Me.Text = _oLocal.GetText(Asy.IdRes, "_#0189", "%1 - Interface ArtiosCAD", "DranoNex")
        btn_Fermer.Text = _oLocal.GetText(Asy.IdRes, "_#0008", "Fermer")
    End Sub

    ''' <summary>
    ''' Charger le formulaire
    ''' </summary>
    Private Sub Formulaire_Charger()
        Dim l_Titre As String = ""
        Dim l_Propriete As String = ""
        Dim l_Indice As Integer = 0

        ' Clearing first lets the rows be rebuilt from scratch if this method is called again.
        gri_Proprietes.Rows.Clear()

        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0190", "Informations de génération")
        Call Ajouter_Ligne_Titre(l_Titre)

        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0191", "Fichier XML généré")
        l_Propriete = _oBag.XmlEtudeArtios.FilePath
        Call Ajouter_Ligne_Propriete(l_Titre, l_Propriete, True)

        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0192", "Date de dernière mise à jour")
        l_Propriete = _oBag.XmlEtudeArtios.GetValue("query", "query_datetime", "")
        Call Ajouter_Ligne_Propriete(l_Titre, l_Propriete)

        ' Only the value "STD" selects the standard header. Otherwise a positive reference count
        ' selects the layout header with a count row, and zero selects the design header.
        _oClientArtios.f_Lire_Variable_XML("design_etude_standard", l_Propriete, 0)
        If l_Propriete = "STD" Then
            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0193", "Informations sur le standard Artios")
            Call Ajouter_Ligne_Titre(l_Titre)
        ElseIf _Nb_References > 0 Then
            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0194", "Informations sur l'étude (layout)")
            Call Ajouter_Ligne_Titre(l_Titre)
            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0195", "Nombre de références")
            ' The integer count is converted implicitly to the string parameter, so 2 appears as
            ' "2".
            Call Ajouter_Ligne_Propriete(l_Titre, _Nb_References)
        Else
            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0196", "Informations sur l'étude (design)")
            Call Ajouter_Ligne_Titre(l_Titre)
        End If

        ' Reference 0, the base design, is always listed without its own title row. With
        ' _Nb_References = 2, blocks for references 1 and 2 follow, each with its own title.
        Call Ajouter_Informations_Reference(0)
        For l_Indice = 1 To _Nb_References
            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0197", "Informations sur la référence %1", l_Indice)
            Call Ajouter_Ligne_Titre(l_Titre)
            Call Ajouter_Informations_Reference(l_Indice)
        Next
    End Sub

    ''' <summary>
    ''' Ajouter les informations relatives à une référence
    ''' </summary>
    Private Sub Ajouter_Informations_Reference(Optional ByVal p_Num_Reference As Integer = 0)
        Dim l_Titre As String = ""
        Dim l_Propriete As String = ""
        Dim l_Path As String = ""
        Dim l_File_Name As String = ""

        ' Reference 0 reads the design_path and design_file_name variables. Numbered references
        ' read the design_ard_ variables at their own index instead.
        If p_Num_Reference = 0 Then
            _oClientArtios.f_Lire_Variable_XML("design_path", l_Path, 0)
            _oClientArtios.f_Lire_Variable_XML("design_file_name", l_File_Name, 0)
            l_Propriete = IO.Path.Combine(l_Path, l_File_Name)
        Else
            _oClientArtios.f_Lire_Variable_XML("design_ard_path", l_Path, p_Num_Reference)
            _oClientArtios.f_Lire_Variable_XML("design_ard_file_name", l_File_Name, p_Num_Reference)
            l_Propriete = IO.Path.Combine(l_Path, l_File_Name)
        End If
        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0198", "Fichier Artios")
        Call Ajouter_Ligne_Propriete(l_Titre, l_Propriete, True)

        ' Creation and modification dates are shown only for the base design.
        If p_Num_Reference = 0 Then
            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0199", "Date de création")
            _oClientArtios.f_Lire_Variable_XML("design_creation_datetime", l_Propriete, p_Num_Reference)
            Call Ajouter_Ligne_Propriete(l_Titre, l_Propriete)

            l_Titre = _oLocal.GetText(Asy.IdRes, "_#0200", "Date de dernière modification")
            _oClientArtios.f_Lire_Variable_XML("design_update_datetime", l_Propriete, p_Num_Reference)
            Call Ajouter_Ligne_Propriete(l_Titre, l_Propriete)
        End If

        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0201", "Révision")
        _oClientArtios.f_Lire_Variable_XML("revision", l_Propriete, p_Num_Reference)
        Call Ajouter_Ligne_Propriete(l_Titre, l_Propriete)

        _oClientArtios.f_Lire_Variable_XML("image_path", l_Path, p_Num_Reference)
        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0202", "Image générée (sans calques)")
        _oClientArtios.f_Lire_Variable_XML("image_file_name", l_File_Name, p_Num_Reference)
        Call Ajouter_Ligne_Propriete(l_Titre, IO.Path.Combine(l_Path, l_File_Name), True)

        ' Image avec calques
        l_Titre = _oLocal.GetText(Asy.IdRes, "_#0203", "Image générée (avec calques)")
        ' The layered image path is derived from the plain one, so "plan.png" becomes
        ' "plan.cotes.png" in the same folder.
        l_File_Name = Replace(l_File_Name, ".png", ".cotes.png")
        Call Ajouter_Ligne_Propriete(l_Titre, IO.Path.Combine(l_Path, l_File_Name), True)
    End Sub

    ''' <summary>
    ''' Ajouter une ligne de titre intermédiaire
    ''' </summary>
    Private Sub Ajouter_Ligne_Titre(ByVal p_Titre As String)
        Dim l_Id_Ligne As Integer = 0

        gri_Proprietes.Rows.Add(p_Titre, "")
        ' Rows are always appended at the end and columns cannot be sorted, so the last index is
        ' the new row.
        l_Id_Ligne = gri_Proprietes.RowCount - 1
        gri_Proprietes.Rows(l_Id_Ligne).DefaultCellStyle = _StyleLigneTitre
    End Sub

    ''' <summary>
    ''' Ajouter une ligne de propriété
    ''' </summary>
    Private Sub Ajouter_Ligne_Propriete(ByVal p_Titre As String, ByVal p_Propriete As String, Optional ByVal p_Lien As Boolean = False)
        Dim l_Id_Ligne As Integer = 0

        gri_Proprietes.Rows.Add(p_Titre, p_Propriete)
        l_Id_Ligne = gri_Proprietes.RowCount - 1
        If p_Lien Then
            gri_Proprietes.Rows(l_Id_Ligne).DefaultCellStyle = _StyleLignePropriete
            ' Only the value cell gets the link style. The label cell keeps the plain row style.
            gri_Proprietes.Rows(l_Id_Ligne).Cells(1).Style = _StyleCellLien
        Else
            gri_Proprietes.Rows(l_Id_Ligne).DefaultCellStyle = _StyleLignePropriete
        End If
    End Sub

    Private Sub btn_Fermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub gri_Proprietes_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gri_Proprietes.CellMouseClick
        ' The flag reflects the last mouse move, so a click on a non-link cell does nothing.
        If _CelluleLien Then
            Dim l_Proc As Process = New Process
            Try
                ' The raw cell text is used as the file to start.
                l_Proc.StartInfo.FileName = gri_Proprietes.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                l_Proc.Start()
                ' Close releases this Process object only; the launched application keeps running.
                l_Proc.Close()
            Catch ex As Exception
                ' Any failure to start, such as a missing file, is reported with the exception
                ' message instead of being raised.
                MsgBox(_oLocal.GetText(Asy.IdRes, "_#0204", "Impossible d'ouvrir le fichier sélectionné : %1", ex.Message), MsgBoxStyle.Exclamation, "DranoNex")
            End Try
        End If
    End Sub

    Private Sub gri_Proprietes_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gri_Proprietes.CellMouseMove
        ' The cursor and flag are reset on every move so they never stay set after the pointer
        ' leaves a link.
        gri_Proprietes.Cursor = Cursors.Default
        _CelluleLien = False
        ' Row 0 is always the first title row and header cells have index -1, so requiring an
        ' index above 0 skips both.
        If e.RowIndex > 0 And e.ColumnIndex = 1 Then
            If gri_Proprietes.Rows(e.RowIndex).Cells(1).Style.ForeColor = Color.Blue Then
                gri_Proprietes.Cursor = Cursors.Hand
                _CelluleLien = True
            End If
        End If
    End Sub

End Class
