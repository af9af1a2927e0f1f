Imports System.ComponentModel

''' <summary>
''' Arguments des événements nommés par EVTArgumentApplication.vb et Code.vb. Seuls ceux que le code
''' lit portent des membres.
''' </summary>
Public Class CodeEventArg
    Inherits EventArgs
End Class

''' <summary>Cellule d'une grille (ligne et colonne), par exemple celle d'un double-clic.</summary>
Public Class VSCellPositionEventArgs
    Inherits EventArgs

    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Column As Integer

    Public Sub New(ByVal p_Row As Integer, ByVal p_Column As Integer)
        Row = p_Row
        Column = p_Column
    End Sub
End Class

''' <summary>
''' Cellule en cours de dessin : un gestionnaire de CellFormat peut remplacer les pinceaux du fond
''' et du texte (voir VSDataGrid.SetRowBrushes).
''' </summary>
Public Class VSFormatCellEventArgs
    Inherits VSCellPositionEventArgs

    Public Property BackBrush As Brush
    Public Property ForeBrush As Brush

    Public Sub New(ByVal p_Row As Integer, ByVal p_Column As Integer, ByVal p_BackBrush As Brush, ByVal p_ForeBrush As Brush)
        MyBase.New(p_Row, p_Column)
        BackBrush = p_BackBrush
        ForeBrush = p_ForeBrush
    End Sub
End Class

Public Class VSCancelEventArgs
    Inherits CancelEventArgs
End Class

Public Class VSDiagramBoxClicEventArgs
    Inherits EventArgs
End Class

Public Class VSDiagramLinkClicEventArgs
    Inherits EventArgs
End Class

Public Class VSProcessingStepEventArgs
    Inherits EventArgs
End Class

Public Class VSGridDragEventArgs
    Inherits EventArgs
End Class

Public Class VSGridColumnMovedEventArgs
    Inherits EventArgs
End Class
