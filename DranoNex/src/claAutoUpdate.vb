''' <summary>
''' Product update manager. The program only creates it (frmMain, journal menu); no update is
''' run from it.
''' </summary>
Public Class claAutoUpdate

End Class
