''' <summary>
''' The splash window that MBS_SK keeps a field of; nothing shows it yet.
''' </summary>
Public Class Splash
    Inherits System.Windows.Forms.Form
End Class
