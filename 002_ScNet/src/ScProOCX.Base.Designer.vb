Option Strict On
Option Explicit On

Partial Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

End Class
