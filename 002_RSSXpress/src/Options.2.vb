Partial Public Class Options
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer Stuff "

#End Region
End Class
