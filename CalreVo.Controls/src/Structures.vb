''' <summary>
''' Records the last grid selection: its kind and the cell coordinate it refers to.
''' </summary>
Public Structure sDataGridViewLastSelection

#Region "Champs"

    Public Type As eDataGridViewTypeSelection

    Public Reference As sDataGridViewCellCoordinate

#End Region

End Structure

Public Structure sDataGridViewCellCoordinate
    Public Row As Integer
    Public Column As Integer
End Structure
