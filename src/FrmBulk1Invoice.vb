' Designer-side partial of a Windows Forms form that declares its controls (timer, date picker,
' text boxes, combo boxes, two C1FlexGrid grids, a print document and dialogs, picture boxes)
' along with form-level state fields for totals, paging, SQL transactions and customer details.
' The constructor builds the controls, and Dispose releases the designer's component container.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses; assigning a
    ''' new control to one of these fields moves those handlers to the new control.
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

    Dim CupeMeter As Boolean = False
    Dim Entmode As Integer
    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' In VB.NET a comma list takes the trailing type for every name, so both SalesTable and
    ''' PrnHead are String.
    ''' </summary>
    Dim SalesTable, PrnHead As String
    Dim CollectionTable As String
    Dim skcon As String
    Dim IGST As Boolean
    Dim R As Integer
    ''' <summary>
    ''' Both SqlTransaction fields start as Nothing, so they can carry a transaction across method
    ''' calls on one form instance.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim PageNo As Integer
    Dim IntLineSet As Integer
    Dim StrHead As String
    ''' <summary>
    ''' Every name in this list is a String and stays Nothing until assigned.
    ''' </summary>
    Dim CusName, CDoorno, CAdd1, CAdd2, CArea, CCity, CPincode, CPhone, CTinNo, CCell, CBillDate, CBillNo As String

    Dim TotAmount As Double
    Dim TotPieces As Double
    Dim Amount As Double
    Dim Tax As Double

    ''' <summary>
    ''' InitializeComponent must run first, because until it does every control field above is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose, when disposing is True, and
            ' only if a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this is in Finally, the base form is disposed even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
