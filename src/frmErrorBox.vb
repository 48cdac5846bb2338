''' <summary>
''' Window for a startup failure: a heading in Label2, details in TextBox1.
''' </summary>
Public Class frmErrorBox

End Class
