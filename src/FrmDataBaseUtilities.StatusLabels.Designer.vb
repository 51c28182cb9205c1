Partial Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblTableName As System.Windows.Forms.Label
    Friend WithEvents LBLDATABASENAME As System.Windows.Forms.Label
End Class
