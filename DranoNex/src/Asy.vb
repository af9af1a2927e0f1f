''' <summary>
''' Values shared by the whole program.
''' </summary>
Public Module Asy

    ''' <summary>
    ''' Resource id passed with every ClaLocalisation.GetText call of the program.
    ''' </summary>
    Public Const IdRes As String = "DranoNex"

End Module
