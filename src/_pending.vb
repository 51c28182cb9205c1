' TEMPORARY (not committed): classes of src/ screens not yet in the build.

Public Class FrmGasDC : Inherits Form : End Class

















