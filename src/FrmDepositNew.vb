' Declares the Windows Forms designer half of a form: its controls, print and file dialogs, and
' form-level fields that other methods of the class share. The controls are WithEvents fields, so
' handlers elsewhere in the class can attach with Handles clauses. The fields keep customer and
' bill text, two SQL transactions, and paging counters and totals. The constructor must build the
' controls before any of them is used, and Dispose releases the component container before the
' base form.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from other code in the same assembly, not only from
    ''' this form.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TxtDoctor As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtPatientName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents LinklblEdit As System.Windows.Forms.LinkLabel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ChkOfferRate As System.Windows.Forms.CheckBox
    Friend WithEvents CboPoNo As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtOPWt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ChkPettyCash As System.Windows.Forms.CheckBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Two separate PrintDocument objects are held, and each raises its own PrintPage events.
    ''' </summary>
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PhotoSign As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoLogo As System.Windows.Forms.PictureBox

    Private Entmode As Integer
    Dim StrColumn, StrHead As String
    ''' <summary>
    ''' Kept at form level, so the values persist between method calls rather than being rebuilt in
    ''' each one.
    ''' </summary>
    Dim CusName, CDoorno, CAdd1, CAdd2, CArea, CCity, CPincode, CPhone, CTinNo, CCell, CBillDate, CBillNo, CGstNo As String
    Dim StrInsert As String
    Dim skcon As String
    Dim R As Integer
    Dim HoCon As Boolean
    ''' <summary>
    ''' Transactions held as fields can span several method calls, and each stays tied to the
    ''' connection that began it.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction

    Dim PageNo As Integer
    Dim IntLineSet As Integer
    Dim TotAmount, TotPieces As Double
    Dim Amount, Tax As Double

    ''' <summary>
    ''' The control fields start as Nothing until InitializeComponent runs, so it must run before
    ''' any of them is touched.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures MyBase.Dispose runs even if disposing the container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
