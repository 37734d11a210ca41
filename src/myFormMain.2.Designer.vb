<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myFormMain
    Inherits System.Windows.Forms.Form

End Class
