' Declares the Windows Forms controls, print and file dialogs, and the form-level state for this
' designer-generated partial form. It also supplies the constructor and Dispose override. Controls
' exist only after the constructor runs InitializeComponent, and Dispose releases the designer's
' component container before the base form cleans up.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to these controls' events.
    ''' </summary>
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

    Dim CupeMeter As Boolean = False
    Dim Entmode As Integer
    ''' <summary>
    ''' All three names share the one Integer declaration and start at 0.
    ''' </summary>
    Dim PrnLine, PrintedLine, PresentLine As Integer
    Dim StrColumn As String
    Dim SalesTable As String
    Dim PrnHead As String
    Dim CollectionTable As String
    Dim Remarks As String = ""
    Dim StrInsert As String
    Dim skcon As String
    Dim R As Integer
    ''' <summary>
    ''' Both transactions stay Nothing until a connection begins one, so code must check before
    ''' committing or rolling back.
    ''' </summary>
    Private TRANS As SqlTransaction, MAINS As SqlTransaction
    Dim PageNo, IntLineSet As Integer
    Dim StrHead As String
    ''' <summary>
    ''' The trailing As String applies to every name in this list, and each starts as Nothing rather
    ''' than an empty string.
    ''' </summary>
    Dim CusName, CDoorno, CAdd1, CAdd2, CArea, CCity, CPincode, CPhone, CTinNo, CCell, CBillDate, CBillNo As String
    Dim IGST As Boolean
    ''' <summary>
    ''' These Double accumulators start at 0.
    ''' </summary>
    Dim TotAmount, TotPieces, Amount, Tax As Double

    ''' <summary>
    ''' Controls declared above are Nothing until InitializeComponent builds them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose its handles even if releasing the container throws.
        Try
            ' The container is released only on explicit disposal, not from a finalizer, and is
            ' skipped when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
