''' <summary>
''' Form shown modally by frmHanLan to display .htm and .html files.
''' </summary>
Public Class frmHTML
End Class
