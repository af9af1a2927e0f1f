Imports CalreVo.Kernel

''' <summary>
''' Window of the study loaded in claBag.XmlEtudeArtios: its name and its image, and a button that
''' opens frmArtiosProprietes. frmMain opens it for request 030 and closes it for request 031.
''' </summary>
Public Class frmArtios
    Inherits Form

#Region "Déclaration"
    Private _oBag As claBag
    Private _oLocal As ClaLocalisation
    Private _oClientArtios As claClientArtios
    Private _Nb_References As Integer = 0

    Private WithEvents btn_Proprietes As New Button
    Private lbl_Etude As New Label
    Private pic_Etude As New PictureBox
#End Region

#Region "Constructeur"
    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oClientArtios = New claClientArtios(_oBag, p_Serveur)

        ' References are the design_data keys 1, 2, 3 ... of the study; the first missing key ends
        ' the count.
        Do While _oBag.XmlEtudeArtios.GetData("design_data", (_Nb_References + 1).ToString()).Count > 0
            _Nb_References += 1
        Loop

        Formulaire_Initialiser()
        Formulaire_Charger()
    End Sub
#End Region

#Region "Accesseurs"
    Public ReadOnly Property ClientArtios() As claClientArtios
        Get
            Return _oClientArtios
        End Get
    End Property

    Public ReadOnly Property Nb_References() As Integer
        Get
            Return _Nb_References
        End Get
    End Property
#End Region

#Region "Gestion du Formulaire"
    Private Sub Formulaire_Initialiser()
        Me.Text = _oLocal.GetText(Asy.IdRes, "_#0189", "%1 - Interface ArtiosCAD", "DranoNex")
        Me.ClientSize = New Size(640, 520)
        Me.StartPosition = FormStartPosition.CenterScreen
        ' State, position and size come from preferences.artios; the window is maximized while
        ' nothing has been kept there.
        With _oBag.UserGlobalSettings
            If .Artios_Width > 0 AndAlso .Artios_Height > 0 Then
                Me.StartPosition = FormStartPosition.Manual
                Me.Bounds = New Rectangle(.Artios_Left, .Artios_Top, .Artios_Width, .Artios_Height)
            End If
            Me.WindowState = CType(.Artios_WindowState, FormWindowState)
        End With

        lbl_Etude.Dock = DockStyle.Top
        lbl_Etude.Height = 30
        lbl_Etude.TextAlign = ContentAlignment.MiddleLeft
        lbl_Etude.Font = New Font(lbl_Etude.Font, FontStyle.Bold)

        pic_Etude.Dock = DockStyle.Fill
        pic_Etude.SizeMode = PictureBoxSizeMode.Zoom
        pic_Etude.BorderStyle = BorderStyle.FixedSingle

        btn_Proprietes.Dock = DockStyle.Bottom
        btn_Proprietes.Height = 30
        btn_Proprietes.Text = _oLocal.GetText(Asy.IdRes, "_#0439", "Propriétés")

        ' The fill control is added first so that the docked top and bottom controls keep their
        ' place around it.
        Me.Controls.Add(pic_Etude)
        Me.Controls.Add(lbl_Etude)
        Me.Controls.Add(btn_Proprietes)
    End Sub

    ''' <summary>
    ''' Shows the name and the image of the main design (reference 0). The image is read into memory,
    ''' so the file stays free for the next generation.
    ''' </summary>
    Private Sub Formulaire_Charger()
        Dim l_Nom As String = ""
        Dim l_Path As String = ""
        Dim l_File_Name As String = ""

        _oClientArtios.f_Lire_Variable_XML("design_file_name", l_Nom, 0)
        lbl_Etude.Text = l_Nom

        _oClientArtios.f_Lire_Variable_XML("image_path", l_Path, 0)
        _oClientArtios.f_Lire_Variable_XML("image_file_name", l_File_Name, 0)
        l_Path = IO.Path.Combine(l_Path, l_File_Name)
        If l_File_Name <> "" AndAlso IO.File.Exists(l_Path) Then
            pic_Etude.Image = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(l_Path)))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the state, position and size of the window (its normal frame when maximized or
    ''' minimized) in preferences.artios and saves them for the next request 030.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        Dim v_Cadre As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        With _oBag.UserGlobalSettings
            .Artios_WindowState = Me.WindowState
            .Artios_Top = v_Cadre.Top
            .Artios_Left = v_Cadre.Left
            .Artios_Width = v_Cadre.Width
            .Artios_Height = v_Cadre.Height
            .Save()
        End With
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub btn_Proprietes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Proprietes.Click
        Dim w_frm As New frmArtiosProprietes(_oBag, Me)
        w_frm.ShowDialog(Me)
    End Sub
#End Region

End Class
