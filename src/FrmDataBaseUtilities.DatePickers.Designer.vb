Partial Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form


    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
End Class
