' Part of a designer-generated Windows Forms class that declares the text boxes, each paired with
' a label, for shipment, inspection, advance-paid and other amounts and a reason for the other
' amount, plus form-level fields holding two SQL transactions, numeric codes and display flags.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events.
    ''' </summary>
    Friend WithEvents TxtOthersAmtReason As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtOthersAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TxtAdvancePaidAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TxtInspectionAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtShipmentAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these fields Private to this class.
    ''' </summary>
    Dim RecTotal As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' Both names are String because a comma list shares the trailing As clause, as do the pairs
    ''' declared below.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim CollectionTable, SalesTable As String
    Dim ERefNo As Double
    Dim CreditCode, TOBECode As Double
    Dim ViewState As Boolean
    Dim AddressShow As Boolean
    Dim ViewDate As Boolean
    Dim ViewShowTF As Boolean
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Integer

End Class
