Imports CalreVo.Controls

''' <summary>
''' Dialog that creates, duplicates or edits one row of the observer's configurations
''' (_oBag.UserGlobalSettings.dsConfigObservateur): the watched folder, the mask of the files to
''' print and the printer, chosen among the installed ones. Call Formulaire_Configurer before
''' showing it. The row is added or updated only when OK passes validation; the settings file is
''' written later, by the OK of frmConfig.
''' </summary>
Public Class frmConfigObservateur
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Set by Formulaire_Saisie_Enregistrer and cleared by Formulaire_Configurer; OnClosing turns
    ''' it into DialogResult.OK when the form is closed some other way than the OK button.
    ''' </summary>
    Private _SaisieEnregistree As Boolean = False  ' True si une saisie a été validée
    Private _ModeSaisie As eModeSaisie     ' Mode de saisie
    ''' <summary>
    ''' Set only by btn_OK_Click; it tells OnClosing to validate and save rather than just close.
    ''' </summary>
    Private _Btn_OK_clic As Boolean = False
    Private _Btn_Escape_clic As Boolean = False
    Private _oBag As claBag
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    ''' <summary>
    ''' In modification, the loaded row, edited in place; in duplication, the source row until OK
    ''' replaces it with the new row; in creation, Nothing until OK.
    ''' </summary>
    Private _RowModif As dsConfigObservateur0.dtConfigObservateurRow
    ''' <summary>
    ''' Starts at 0 in creation and duplication so that Formulaire_Saisie_Enregistrer can use it as
    ''' the running maximum of the existing numbers.
    ''' </summary>
    Private _Num_Config As Integer

    Friend WithEvents txt_Repertoire As VSTextBox
    Friend WithEvents txt_Masque As VSTextBox
    Friend WithEvents cbo_Imprimante As VSComboBox
    Friend WithEvents btn_OK As Button
    Friend WithEvents btn_Annuler As Button
#End Region

#Region "Initialisation et fermeture"

    ''' <summary>
    ''' The printer list is filled here, once, so Formulaire_Configurer, called afterwards, can
    ''' select the stored printer in it.
    ''' </summary>
    Public Sub New(ByVal p_Bag As claBag)

        InitializeComponent()

        _oBag = p_Bag
        _oLocal = _oBag.Local
        Formulaire_Localiser()
    End Sub

    ''' <summary>
    ''' Builds the controls in code: this form has no designer file.
    ''' </summary>
    Private Sub InitializeComponent()
        txt_Repertoire = New VSTextBox
        txt_Masque = New VSTextBox
        cbo_Imprimante = New VSComboBox
        btn_OK = New Button
        btn_Annuler = New Button

        With txt_Repertoire
            .Name = "txt_Repertoire"
            .Location = New Point(12, 15)
            .Size = New Size(560, 20)
            .BoxWidth = 380
            .RbtnVisible = True
            .TabIndex = 0
        End With
        With txt_Masque
            .Name = "txt_Masque"
            .Location = New Point(12, 45)
            .Size = New Size(560, 20)
            .BoxWidth = 120
            .TabIndex = 1
        End With
        With cbo_Imprimante
            .Name = "cbo_Imprimante"
            .Location = New Point(12, 75)
            .Size = New Size(560, 22)
            .BoxWidth = 380
            .DropDownStyle = ComboBoxStyle.DropDownList
            .TabIndex = 2
        End With
        With btn_OK
            .Name = "btn_OK"
            .Location = New Point(416, 115)
            .Size = New Size(75, 23)
            .TabIndex = 3
        End With
        With btn_Annuler
            .Name = "btn_Annuler"
            .DialogResult = System.Windows.Forms.DialogResult.Cancel
            .Location = New Point(497, 115)
            .Size = New Size(75, 23)
            .TabIndex = 4
        End With

        ClientSize = New Size(584, 150)
        Controls.AddRange(New Control() {txt_Repertoire, txt_Masque, cbo_Imprimante, btn_OK, btn_Annuler})
        FormBorderStyle = FormBorderStyle.FixedDialog
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmConfigObservateur"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' KeyPreview is set, so Escape reaches the form whichever control has focus; _Btn_OK_clic
    ''' stays False, so OnClosing ends with Cancel unless a save already happened.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            _Btn_Escape_clic = True
            Me.Close()
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Only the OK path validates and saves; a failed validation keeps the dialog open.
        If Not _Btn_OK_clic Then
            Me.DialogResult = IIf(_SaisieEnregistree, DialogResult.OK, DialogResult.Cancel)
        ElseIf Formulaire_Saisie_Enregistrer() Then
            Me.DialogResult = DialogResult.OK
        Else
            ' Cleared so that a later close by Escape, Annuler or the close box ends the dialog
            ' without validating again.
            _Btn_OK_clic = False
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Gestion du Formulaire"

    Private Sub Formulaire_Localiser()
        txt_Repertoire.LabelText = _oLocal.GetText(Asy.IdRes, "_#0445", "Répertoire surveillé")
        txt_Masque.LabelText = _oLocal.GetText(Asy.IdRes, "_#0446", "Masque des fichiers à imprimer")
        cbo_Imprimante.LabelText = _oLocal.GetText(Asy.IdRes, "_#0440", "Imprimante")
        btn_OK.Text = _oLocal.GetText(Asy.IdRes, "_#0104", "OK")
        btn_Annuler.Text = _oLocal.GetText(Asy.IdRes, "_#0088", "Annuler")

        ' Les imprimantes installées sur le poste
        For Each v_Imprimante As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cbo_Imprimante.Items.Add(v_Imprimante)
        Next
    End Sub

    ''' <summary>
    ''' Creation starts an empty row; Duplication loads row p_Num_Config and saves it as a new one;
    ''' any other mode edits row p_Num_Config.
    ''' </summary>
    Public Function Formulaire_Configurer(ByVal p_Mode As eModeSaisie, ByVal p_Num_Config As Integer) As Boolean
        _ModeSaisie = p_Mode
        If p_Mode = eModeSaisie.Creation Then
            _Num_Config = 0
            txt_Repertoire.BoxText = ""
            txt_Masque.BoxText = "*.pdf"
            Text = _oLocal.GetText(Asy.IdRes, "_#0447", "Nouveau répertoire surveillé")
        Else
            Formulaire_Saisie_Charger(p_Num_Config)
            If p_Mode = eModeSaisie.Duplication Then
                ' Switching to Creation makes the OK save add a new row, while _RowModif still
                ' points to the source row whose action is copied.
                _ModeSaisie = eModeSaisie.Creation
                _Num_Config = 0
                Text = _oLocal.GetText(Asy.IdRes, "_#0447", "Nouveau répertoire surveillé")
            End If
        End If
        ' A fresh configuration has saved nothing yet, so closing without OK gives Cancel.
        _SaisieEnregistree = False
        Return True
    End Function

    Private Sub Formulaire_Saisie_Charger(ByVal p_Num_Config As Integer)
        ' The whole table is scanned; if several rows share the number, the last one is kept.
        For Each v_Row As dsConfigObservateur0.dtConfigObservateurRow In _oBag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur.Rows
            If v_Row.num_config = p_Num_Config Then _RowModif = v_Row
        Next
        ' When no row has this number, the form stays empty.
        If _RowModif Is Nothing Then Exit Sub

        _Num_Config = _RowModif.num_config
        txt_Repertoire.BoxText = _RowModif.directory
        txt_Masque.BoxText = _RowModif.file_mask
        ' A printer that is no longer installed leaves the choice empty.
        cbo_Imprimante.SelectedIndex = cbo_Imprimante.Items.IndexOf(_RowModif.printer_name)
        ' The row number replaces %1 in the title, e.g. "Répertoire surveillé #3".
        Text = _oLocal.GetText(Asy.IdRes, "_#0448", "Répertoire surveillé #%1", CStr(_Num_Config))
    End Sub

    ''' <summary>
    ''' The checks run in field order; the first failure shows its message, puts the focus on that
    ''' field and stops, so only one message appears per OK.
    ''' </summary>
    Private Function Formulaire_Saisie_Valider() As Boolean
        If txt_Repertoire.BoxText.Length = 0 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0449", "Le répertoire surveillé doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Repertoire.Focus()
            Return False
        End If
        ' The folder must exist when OK is pressed; a path typed by hand is checked here too, not
        ' only one picked in the browser.
        If Not My.Computer.FileSystem.DirectoryExists(txt_Repertoire.BoxText) Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", txt_Repertoire.BoxText), MsgBoxStyle.Critical, Text)
            txt_Repertoire.Focus()
            Return False
        End If
        If txt_Masque.BoxText.Length = 0 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0450", "Le masque des fichiers doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Masque.Focus()
            Return False
        End If
        If cbo_Imprimante.SelectedIndex = -1 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0451", "L'imprimante doit être choisie"), MsgBoxStyle.Critical, Text)
            cbo_Imprimante.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A new row takes the number after the highest one of the table and keeps the action of the
    ''' duplicated row, if any.
    ''' </summary>
    Private Function Formulaire_Saisie_Enregistrer() As Boolean
        Dim v_Table As dsConfigObservateur0.dtConfigObservateurDataTable = _oBag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur
        Dim v_RowSource As dsConfigObservateur0.dtConfigObservateurRow = _RowModif

        ' Validation comes before any change, so a refused entry leaves the table and _RowModif
        ' untouched.
        If Not Formulaire_Saisie_Valider() Then Return False

        If _ModeSaisie = eModeSaisie.Creation Then
            _RowModif = v_Table.NewdtConfigObservateurRow()
            ' Example: with rows numbered 1, 3 and 7, _Num_Config ends at 7 and the new row gets
            ' 8; with an empty table it stays 0 and the new row gets 1.
            For Each v_Row As dsConfigObservateur0.dtConfigObservateurRow In v_Table.Rows
                If v_Row.num_config > _Num_Config Then _Num_Config = v_Row.num_config
            Next
            _RowModif.num_config = _Num_Config + 1
            ' A plain creation has no source row and takes action 0.
            _RowModif.action = If(v_RowSource Is Nothing, 0S, v_RowSource.action)
        End If
        _RowModif.directory = txt_Repertoire.BoxText
        _RowModif.file_mask = txt_Masque.BoxText
        ' The printer is stored by its name, the text of the selected item, which
        ' Formulaire_Saisie_Charger later looks up with IndexOf.
        _RowModif.printer_name = cbo_Imprimante.Items(cbo_Imprimante.SelectedIndex)
        ' The new row is added only once all its fields are set; a modified row is already in the
        ' table and is not added again.
        If _ModeSaisie = eModeSaisie.Creation Then v_Table.AdddtConfigObservateurRow(_RowModif)

        _SaisieEnregistree = True
        Return True
    End Function

#End Region

#Region "Evénements"

    ''' <summary>
    ''' The browser opens on the folder already typed; cancelling it leaves the text unchanged.
    ''' </summary>
    Private Sub txt_Repertoire_RightButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Repertoire.RightButtonClick
        Dim v_FolderBrowserDialog As New FolderBrowserDialog
        v_FolderBrowserDialog.SelectedPath = txt_Repertoire.BoxText
        v_FolderBrowserDialog.Description = txt_Repertoire.LabelText
        If v_FolderBrowserDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txt_Repertoire.BoxText = v_FolderBrowserDialog.SelectedPath
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        _Btn_OK_clic = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Cancel DialogResult of this button also closes the form; OnClosing sets the result from
    ''' _SaisieEnregistree.
    ''' </summary>
    Private Sub btn_Annuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Annuler.Click
        _Btn_Escape_clic = True
        Me.Close()
    End Sub

#End Region

End Class
