Partial Class 桥墩结构
    Inherits System.Windows.Forms.Form

    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
