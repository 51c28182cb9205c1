' A partial Windows Forms class for a purchase-order screen that declares its controls and the
' form-level state its methods share. Dispose releases the designer's component container before
' the base form is torn down. The constructor builds the controls through InitializeComponent.
' Counters, transaction references, party details and running totals live in fields, so they
' persist between calls for as long as this form instance does.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPurchaseOrder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit dispose, not from the finalizer
            ' path, and only if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally means the base form still disposes even if releasing a component
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CboRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboSupplierRefNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents CboGoodsNarration As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtPOTotal As System.Windows.Forms.TextBox
    Friend WithEvents ChkAutoBill As System.Windows.Forms.CheckBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    'Common Variable Declaration
    Dim CupeMeter As Boolean = False
    ''' <summary>
    ''' Unassigned numeric fields start at 0 and unassigned strings start as Nothing, not empty
    ''' strings.
    ''' </summary>
    Dim Entmode As Integer
    Dim PrnLine, PrintedLine, PresentLine As Integer
    Dim StrColumn, SalesTable, PrnHead, CollectionTable As String
    Dim Remarks As String = ""
    Dim StrInsert As String
    Dim skcon As String
    Dim R As Integer
    ''' <summary>
    ''' Both transaction references stay Nothing until code assigns them, and they stay alive as
    ''' long as the form does.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim PageNo As Integer
    Dim IntLineSet As Integer
    Dim StrHead As String

    Dim CusName As String
    Dim CDoorno As String
    Dim CAdd1 As String
    Dim CAdd2 As String
    Dim CArea As String
    Dim CCity As String
    Dim CPincode As String
    Dim CPhone As String
    Dim CTinNo As String
    Dim CCell As String
    Dim CBillDate As String
    Dim CBillNo As String
    ''' <summary>
    ''' Starts False, and the Double totals below start at 0.
    ''' </summary>
    Dim IGST As Boolean
    Dim TotAmount As Double
    Dim TotPieces As Double
    Dim Amount As Double
    Dim Tax As Double

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields stay Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
