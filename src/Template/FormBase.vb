' Declares an empty FormBase class in the Template namespace.
Namespace Template
Public Class FormBase

End Class
End Namespace
