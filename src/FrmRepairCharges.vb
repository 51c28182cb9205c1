' Declares the designer-managed half of a Windows Forms form: its disposal logic, the controls it
' holds, and form-level fields that keep values between event handlers. Controls are declared
' WithEvents so handlers elsewhere in the class can attach to them with Handles clauses. The
' SqlClient import is needed for the SqlTransaction fields. None of the fields has an initializer,
' so each starts at its type default (0, False or Nothing) until other code assigns it. Nothing in
' this part opens a connection or starts a transaction.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws, so the window handle and base resources are released either way.
        Try
            ' disposing is False when called from the finalizer, and then managed objects such as
            ' components must not be touched. components is Nothing when no designer component
            ' needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update these
    ''' controls without marshalling.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents cboPayRec As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtTaxPer As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' PrintDocument raises PrintPage once per page, so any position that must carry over to the
    ''' next page has to be kept in fields rather than in locals.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PhotoSign As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoLogo As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Dim at class level is Private, so these fields are reachable only from within this form.
    ''' </summary>
    Dim RecTotal As Double

    ''' <summary>
    ''' One As clause applies to every name listed before it, so all thirteen names here are
    ''' Strings.
    ''' </summary>
    Dim StrHead, CusName, CDoorno, CAdd1, CAdd2, CArea, CCity, CPincode, CPhone, CTinNo, CCell, CBillDate, CBillNo As String

    ''' <summary>
    ''' Each As applies only to the names since the previous As, so R is an Integer and SkChk a
    ''' Boolean.
    ''' </summary>
    Dim R As Integer, SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both start as Nothing. A SqlTransaction belongs to one connection, so commands enlisted in
    ''' it must use that same connection.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer
    ''' <summary>
    ''' A Long holds values beyond the Integer limit of about 2.1 billion.
    ''' </summary>
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim CollectionTable As String
    Dim PrnHead As String
    Dim ERefNo As Double
    ''' <summary>
    ''' These are Doubles, which hold whole numbers exactly only up to 2^53.
    ''' </summary>
    Dim CGSTCODE, SGSTCODE, IGSTCODE, SALESACCODE As Double
    Dim CategoryCode As String
    ''' <summary>
    ''' These start at 0 only when the form is constructed, so reusing the same instance needs an
    ''' explicit reset before totals are accumulated again.
    ''' </summary>
    Dim TotAmount, TotPieces, Amount, Tax As Double
    Dim PageNo As Integer
    Dim IntLineSet As Integer

End Class
