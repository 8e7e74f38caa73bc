Partial Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

End Class
