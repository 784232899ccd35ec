Partial Class TestControlCTR
    Inherits System.Windows.Forms.UserControl

End Class
