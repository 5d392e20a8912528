' Declares an empty form that Form1 displays through Button5.
Namespace classes
Public Class Form2

End Class
End Namespace
