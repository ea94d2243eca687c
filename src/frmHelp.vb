''' <summary>
''' Opened by the Help menu and F1 on frmBase.
''' </summary>
Public Class frmHelp

End Class
