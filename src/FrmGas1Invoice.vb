' Defines a Windows Forms form whose constructor builds its controls through InitializeComponent,
' and whose Dispose releases the designer component container before the base form cleans up. The
' WithEvents fields expose text boxes for quantity, amount, tax, total, round-off and discount,
' two C1FlexGrid grids, a PrintDocument with print, open and save dialogs, two picture boxes and
' two combo boxes. Plain fields hold form-wide state: an entry mode, line and page counters,
' customer and bill text fields, running numeric totals and two SqlTransaction references.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the controls first, so every WithEvents field is set once the constructor returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit dispose (disposing True), and the null
            ' check covers a form with no component container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtTotQty As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTotAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtTotTax As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtRndOff As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ChkAutoBill As System.Windows.Forms.CheckBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents L1 As System.Windows.Forms.TextBox
    Friend WithEvents T1 As System.Windows.Forms.TextBox
    Friend WithEvents B1 As System.Windows.Forms.TextBox
    Friend WithEvents R1 As System.Windows.Forms.TextBox
    Friend WithEvents MsfPrint As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PhotoSign As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CboBranchV As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PhotoLogo As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Starts False; the other Boolean and numeric fields below start at False or 0 by default.
    ''' </summary>
    Private CupeMeter As Boolean = False
    Dim Entmode As Integer
    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer
    Dim StrColumn As String
    Dim SalesTable As String
    Dim PrnHead As String

    Dim CollectionTable As String
    Dim Remarks As String = ""
    Dim StrInsert As String
    Dim skcon As String

    Dim R As Integer
    ''' <summary>
    ''' Both transaction references start as Nothing and stay so until a transaction is assigned.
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
    Dim IGST As Boolean
    ''' <summary>
    ''' These Double fields start at 0.
    ''' </summary>
    Dim TotAmount As Double
    Dim TotPieces As Double
    Dim Amount As Double
    Dim Tax As Double
End Class
