''' <summary>
''' Stand-in for OpenOffice's automation object "com.sun.star.ServiceManager" (OpenOffice Calc is an
''' outside program, not available here). CreateObject("com.sun.star.ServiceManager") finds this
''' class by its ProgId when OoCalcStandIn.dll lies beside the program. Its desktop creates new
''' spreadsheet documents (private:factory/scalc) that keep what the export gives them (cells with
''' text or values, number formats, fonts, colours, borders, merges, column widths); when a
''' document's window is made visible, its sheets are written to
''' &lt;temp folder&gt;/OoCalcStandIn/&lt;document title&gt;.txt: one "[sheet]" line per sheet, then one line
''' per cell holding something: address, text or value, number format, separated by tabs.
''' </summary>
<System.Runtime.InteropServices.ProgId("com.sun.star.ServiceManager")>
Public Class ServiceManager

    Private _Desktop As Desktop

    Public Function createInstance(ByVal ServiceSpecifier As String) As Object
        Select Case ServiceSpecifier
            Case "com.sun.star.frame.Desktop"
                If _Desktop Is Nothing Then _Desktop = New Desktop
                Return _Desktop
        End Select
        Throw New ArgumentException("Service inconnu : " & ServiceSpecifier)
    End Function

    ''' <summary>
    ''' A new, empty UNO structure of the given type.
    ''' </summary>
    Public Function Bridge_GetStruct(ByVal StructName As String) As Object
        Select Case StructName
            Case "com.sun.star.beans.PropertyValue" : Return New PropertyValue
            Case "com.sun.star.table.BorderLine" : Return New BorderLine
            Case "com.sun.star.table.TableBorder" : Return New TableBorder
            Case "com.sun.star.lang.Locale" : Return New Locale
        End Select
        Throw New ArgumentException("Structure inconnue : " & StructName)
    End Function

End Class

''' <summary>
''' Calc stand-in: the desktop, which loads (creates) the documents.
''' </summary>
Public Class Desktop

    Private _Compteur As Integer = 0
    Friend _Documents As New List(Of SpreadsheetDocument)

    ''' <summary>
    ''' Only "private:factory/scalc" (a new spreadsheet) is served. The "Hidden" argument is kept.
    ''' </summary>
    Public Function loadComponentFromURL(ByVal URL As String, ByVal TargetFrameName As String, ByVal SearchFlags As Integer, ByVal Arguments As Object) As Object
        If URL <> "private:factory/scalc" Then Throw New ArgumentException("URL non prise en charge : " & URL)
        Dim w_Cache As Boolean = False
        If Arguments IsNot Nothing Then
            For Each w_Argument As Object In CType(Arguments, IEnumerable)
                Dim w_Propriete As PropertyValue = TryCast(w_Argument, PropertyValue)
                If w_Propriete IsNot Nothing AndAlso w_Propriete.Name = "Hidden" Then w_Cache = CBool(w_Propriete.Value)
            Next
        End If
        _Compteur += 1
        Dim w_Document As New SpreadsheetDocument(Me, "SansNom" & _Compteur, w_Cache)
        _Documents.Add(w_Document)
        Return w_Document
    End Function

    ''' <summary>
    ''' Ends the application: its documents are closed without being written.
    ''' </summary>
    Public Function terminate() As Boolean
        _Documents.Clear()
        Return True
    End Function

End Class

''' <summary>
''' Calc stand-in: com.sun.star.beans.PropertyValue.
''' </summary>
Public Class PropertyValue
    Public Property Name As String = ""
    Public Property Value As Object
End Class

''' <summary>
''' Calc stand-in: com.sun.star.table.BorderLine (widths in 1/100 mm).
''' </summary>
Public Class BorderLine
    Public Property Color As Integer
    Public Property InnerLineWidth As Integer
    Public Property OuterLineWidth As Integer
    Public Property LineDistance As Integer
End Class

''' <summary>
''' Calc stand-in: com.sun.star.table.TableBorder (each line is used only when its Is…Valid is set).
''' </summary>
Public Class TableBorder
    Public Property TopLine As BorderLine
    Public Property IsTopLineValid As Boolean
    Public Property BottomLine As BorderLine
    Public Property IsBottomLineValid As Boolean
    Public Property LeftLine As BorderLine
    Public Property IsLeftLineValid As Boolean
    Public Property RightLine As BorderLine
    Public Property IsRightLineValid As Boolean
    Public Property HorizontalLine As BorderLine
    Public Property IsHorizontalLineValid As Boolean
    Public Property VerticalLine As BorderLine
    Public Property IsVerticalLineValid As Boolean
End Class

''' <summary>
''' Calc stand-in: com.sun.star.lang.Locale (all empty: the document's own language).
''' </summary>
Public Class Locale
    Public Property Language As String = ""
    Public Property Country As String = ""
    Public Property [Variant] As String = ""
End Class
