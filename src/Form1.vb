''' <summary>
''' Form shell only; its layout and disposal live in Form1.Designer.vb.
''' </summary>
Public Class Form1

End Class
