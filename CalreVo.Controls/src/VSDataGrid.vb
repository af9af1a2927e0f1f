''' <summary>
''' Grille de données : un double-clic signale la cellule touchée (VSCellPositionEventArgs), les
''' colonnes Autosize prennent la largeur libre (CalcAutosize) et SetRowBrushes colore les lignes
''' (ligne courante, lignes alternées).
''' </summary>
Public Class VSDataGrid
    Inherits DataGrid

#Region "Declarations"
    Private _DernierClic As DataGrid.HitTestInfo = DataGrid.HitTestInfo.Nowhere

    ''' <summary>Double-clic sur une cellule : sa ligne et sa colonne.</summary>
    Public Shadows Event DoubleClick As VSCellPositionEventHandler
#End Region

#Region "Proprietes"
    ''' <summary>Un clic sur une cellule sélectionne toute sa ligne.</summary>
    Public Property RowSelectionEnabled As Boolean

    ''' <summary>Textes de l'export de la grille vers un tableur.</summary>
    Public Property ExportBusyMessage As String
    Public Property ExportColumnHeaders As Boolean
    Public Property ExportLinesStepMessage As String
    Public Property ExportStartStepMessage As String
    Public Property ExportWriteStepMessage As String

    ''' <summary>Ligne courante de la grille ; -1 quand elle ne montre aucune ligne.</summary>
    Public Shadows ReadOnly Property CurrentRowIndex As Integer
        Get
            If ListManager Is Nothing OrElse ListManager.Count = 0 Then Return -1
            Return MyBase.CurrentRowIndex
        End Get
    End Property
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Partage la largeur que laissent les colonnes fixes (et les en-têtes de ligne, la barre de
    ''' défilement) entre les colonnes VSDataGridTextBoxColumn marquées Autosize.
    ''' </summary>
    Public Sub CalcAutosize()
        For Each v_Style As DataGridTableStyle In TableStyles
            Dim l_Auto As New List(Of VSDataGridTextBoxColumn)
            Dim w_Fixe As Integer = If(v_Style.RowHeadersVisible, v_Style.RowHeaderWidth, 0) + If(VertScrollBar.Visible, VertScrollBar.Width, 0) + 4
            For Each v_Colonne As DataGridColumnStyle In v_Style.GridColumnStyles
                If TypeOf v_Colonne Is VSDataGridTextBoxColumn AndAlso DirectCast(v_Colonne, VSDataGridTextBoxColumn).Autosize Then
                    l_Auto.Add(DirectCast(v_Colonne, VSDataGridTextBoxColumn))
                Else
                    w_Fixe += v_Colonne.Width
                End If
            Next
            For Each v_Colonne As VSDataGridTextBoxColumn In l_Auto
                v_Colonne.Width = Math.Max(20, (ClientSize.Width - w_Fixe) \ l_Auto.Count)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Pinceaux d'une cellule : la ligne courante ou sélectionnée en couleurs de sélection, les
    ''' lignes impaires en AlternatingBackColor, les autres en BackColor.
    ''' </summary>
    Public Sub SetRowBrushes(ByVal e As VSFormatCellEventArgs)
        If e.Row = CurrentRowIndex OrElse IsSelected(e.Row) Then
            e.BackBrush = New SolidBrush(SelectionBackColor)
            e.ForeBrush = New SolidBrush(SelectionForeColor)
        Else
            e.BackBrush = New SolidBrush(If(e.Row Mod 2 = 1, AlternatingBackColor, BackColor))
            e.ForeBrush = New SolidBrush(ForeColor)
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        _DernierClic = HitTest(e.X, e.Y)
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If RowSelectionEnabled AndAlso _DernierClic.Type = DataGrid.HitTestType.Cell Then [Select](_DernierClic.Row)
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        MyBase.OnDoubleClick(e)
        If _DernierClic.Type = DataGrid.HitTestType.Cell Then RaiseEvent DoubleClick(Me, New VSCellPositionEventArgs(_DernierClic.Row, _DernierClic.Column))
    End Sub
#End Region

End Class

''' <summary>
''' Colonne texte de VSDataGrid : avant de dessiner chaque cellule elle lève CellFormat (le
''' gestionnaire peut changer les pinceaux), une colonne Boolean se dessine en case à cocher, et le
''' zéro suit ZeroValue. Une colonne en lecture seule n'ouvre pas de zone d'édition.
''' </summary>
Public Class VSDataGridTextBoxColumn
    Inherits DataGridTextBoxColumn

#Region "Declarations"
    Private ReadOnly _Colonne As Integer

    Public Event CellFormat As VSFormatCellEventHandler
#End Region

    ''' <param name="p_Colonne">Numéro de la colonne dans la grille (VSFormatCellEventArgs.Column).</param>
    Public Sub New(ByVal p_Colonne As Integer)
        _Colonne = p_Colonne
    End Sub

#Region "Proprietes"
    Public Property ColumnType As eTextBoxColumnType = eTextBoxColumnType.String

    ''' <summary>Affichage du zéro : avec Letter, une cellule dont le texte est « 0 » reste vide.</summary>
    Public Property ZeroValue As eTextBoxZero = eTextBoxZero.ZeroYes

    ''' <summary>La colonne prend la largeur libre de la grille (VSDataGrid.CalcAutosize).</summary>
    Public Property Autosize As Boolean
#End Region

#Region "Methodes"
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        Dim e As New VSFormatCellEventArgs(rowNum, _Colonne, backBrush, foreBrush)
        RaiseEvent CellFormat(Me, e)
        Dim v_Valeur As Object = GetColumnValueAtRow(source, rowNum)
        If ColumnType = eTextBoxColumnType.Boolean Then
            g.FillRectangle(e.BackBrush, bounds)
            Dim w_Case As New Rectangle(bounds.X + (bounds.Width - 13) \ 2, bounds.Y + (bounds.Height - 13) \ 2, 13, 13)
            ControlPaint.DrawCheckBox(g, w_Case, If(TypeOf v_Valeur Is Boolean AndAlso CBool(v_Valeur), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
        Else
            Dim w_Texte As String = If(v_Valeur Is Nothing OrElse IsDBNull(v_Valeur), NullText, v_Valeur.ToString())
            If ZeroValue = eTextBoxZero.Letter AndAlso w_Texte = "0" Then w_Texte = ""
            PaintText(g, bounds, w_Texte, e.BackBrush, e.ForeBrush, alignToRight)
        End If
        If e.BackBrush IsNot backBrush Then e.BackBrush.Dispose()
        If e.ForeBrush IsNot foreBrush Then e.ForeBrush.Dispose()
    End Sub

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
        If [readOnly] OrElse Me.ReadOnly OrElse (DataGridTableStyle IsNot Nothing AndAlso DataGridTableStyle.ReadOnly) Then Return
        MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
    End Sub
#End Region

End Class
