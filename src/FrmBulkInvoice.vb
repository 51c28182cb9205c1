' Declares the designer-managed half of a Windows Forms form: its constructor, its disposal, the
' controls it hosts (two C1FlexGrid grids, text and combo boxes, a date picker, a timer, a print
' document with its print dialog, an open-file dialog and two picture boxes) and a block of
' per-instance fields. The constructor builds the base form before InitializeComponent sets up its
' contents, and Dispose releases the component container before the base form. The remaining
' fields hold counters, strings, two SqlTransaction slots, customer details and running totals,
' each starting at its type's default value.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System
Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public Sub New()
        ' Base Form construction comes first so the form exists before InitializeComponent
        ' configures its contents.
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' disposing is False on the finalizer path, where other managed objects such as the
            ' container must not be touched.
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring controls WithEvents lets handlers attach through Handles clauses, and assigning a
    ''' new object to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents DtpDcDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtDcNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSLNo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkAutoBill As System.Windows.Forms.CheckBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MsfPrint As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PhotoSign As System.Windows.Forms.PictureBox
    Friend WithEvents CboBranchV As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents PhotoLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TxtVehicle As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtTransport As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtDespatchDate As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
#End Region

    Dim CupeMeter As Boolean = False
    Dim Entmode As Integer
    Dim PrnLine As Integer, PrintedLine As Integer
    Dim PresentLine As Integer, StrColumn As String, StrInsert As String
    Dim SalesTable As String, PrnHead As String, CollectionTable As String
    Dim skcon As String
    Dim IGST As Boolean
    Dim R As Integer
    ''' <summary>
    ''' Two separate transaction fields let two SqlTransaction objects be held at once; both start
    ''' as Nothing.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    Dim PageNo As Integer, IntLineSet As Integer, StrHead As String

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
    Dim TotAmount As Double
    Dim TotPieces As Double

    Dim Amount As Double
    Dim Tax As Double

End Class
