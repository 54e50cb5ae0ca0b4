Partial Public Class MiveViaMain

    Inherits System.Windows.Forms.Form

End Class
