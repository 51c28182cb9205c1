' TEMPORARY (not committed): classes of src/ screens not yet in the build.

Public Class FrmGasDC : Inherits Form : End Class

Public Class FrmGasInvoice : Inherits Form : End Class

Public Class FrmGas1Invoice : Inherits Form : End Class



Public Class FrmBulk1Invoice : Inherits Form : End Class







Public Class FrmRentalCharges : Inherits Form : End Class

Public Class FrmRepairCharges : Inherits Form : End Class

Public Class FrmSparesSales : Inherits Form : End Class


