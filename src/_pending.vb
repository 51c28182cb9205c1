' TEMPORARY (not committed): classes of src/ screens not yet in the build.

Public Class FrmGasDC : Inherits Form : End Class

Public Class FrmGasInvoice : Inherits Form : End Class

Public Class FrmGas1Invoice : Inherits Form : End Class

Public Class FrmBulkDC : Inherits Form : End Class

Public Class FrmBulkInvoice : Inherits Form : End Class


Public Class FrmCylinderHistroy : Inherits Form : End Class

Public Class FrmDepositNew : Inherits Form : End Class

Public Class FrmEmptyReceive : Inherits Form : End Class

Public Class FrmPO : Inherits Form : End Class

Public Class FrmProformaInvoice : Inherits Form : End Class

Public Class FrmPurchaseOrder : Inherits Form : End Class

Public Class FrmRentalCharges : Inherits Form : End Class

Public Class FrmRepairCharges : Inherits Form : End Class

Public Class FrmSparesSales : Inherits Form : End Class

Public Class FrmSales : Inherits Form : End Class

