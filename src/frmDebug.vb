''' <summary>
''' Shown and hidden with F7 on frmBase, which fills txtResult with what a run found.
''' </summary>
Public Class frmDebug

End Class
