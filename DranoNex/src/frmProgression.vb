''' <summary>
''' Shows a synchronisation progress window: the constructor takes localisation from the bag, starts
''' the bar at minimum zero and sets the translated title. Callers drive the bar with action codes
''' (0 resets, 1 sets the maximum, 2 advances by one, other codes do nothing) and post status text
''' between steps.
''' </summary>
Public Class frmProgression

    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings
    Private _oLocal As CalreVo.Kernel.ClaLocalisation

    Public Sub New(ByVal p_Bag As claBag)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings

        Formulaire_Initialiser()
        Formulaire_Localiser()

    End Sub

    Private Sub Formulaire_Initialiser()

        pg_Progression.Minimum = 0

    End Sub

    Private Sub Formulaire_Localiser()

        Me.Text = _oLocal.GetText(Asy.IdRes, "_#0291", "%1 - Synchronisation", "DranoNex")

    End Sub

    Public Sub Barre_Progression(ByVal p_Type_Action As Byte, Optional ByVal p_Valeur_Maximum As Integer = 100)

        Select Case (p_Type_Action)

            Case 0
                pg_Progression.Value = 0

            Case 1
                pg_Progression.Maximum = p_Valeur_Maximum

            Case 2
                ' Action 1 must set a large enough maximum first, since a ProgressBar value above
                ' Maximum throws.
                pg_Progression.Value += 1

            Case Else
        End Select

    End Sub

    Public Sub Afficher_Etat(ByVal p_Label_Etat As String)

        lbl_Progression.Text = p_Label_Etat

        ' Refresh repaints the label at once, so the text appears even while the calling thread
        ' stays busy.
        lbl_Progression.Refresh()

    End Sub

End Class
