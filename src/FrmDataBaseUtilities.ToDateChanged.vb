' Attaches a handler to the DtpToDate picker's ValueChanged event on the FrmDataBaseUtilities
' form; its body is empty.
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fires on every value change, whether made by the user or in code; this handler takes no
    ''' action.
    ''' </summary>
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
End Class
