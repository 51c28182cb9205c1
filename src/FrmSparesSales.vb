' Windows Forms designer half of a form class: it declares the form's controls and the fields that
' hold the form's working state, while the other partial half of the class uses them. The controls
' are only declared here, so each one is Nothing until it is created and assigned. Dispose tears
' down the designer's component container before the base form releases its own resources. The
' fields are plain instance members, so they keep their values for as long as this form instance
' lives.
Imports System.Data.SqlClient
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so the container is
            ' skipped. The container can also be Nothing if no component was ever added to it.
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
    ''' WithEvents lets methods with Handles clauses receive each control's events. Reassigning a
    ''' field moves those handlers to the new object.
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
    ''' <summary>
    ''' ListView and DataGridView controls are declared side by side here. A change of control type
    ''' must match every member the rest of the class uses on it.
    ''' </summary>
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
    Friend WithEvents TxtRemarks2 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks1 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' The print document, print dialog and file dialog are components rather than visible
    ''' controls, so they appear on no panel.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PhotoSign As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoLogo As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' These customer and bill strings start as Nothing, not as empty text. Code that concatenates
    ''' them gets an empty result for a field that was never set, but calling a string method on it
    ''' throws.
    ''' </summary>
    Dim StrHead, CusName, CDoorno, CAdd1, CAdd2, CArea, CCity, CPincode, CPhone, CTinNo, CCell, CBillDate, CBillNo As String
    Dim SalesTable As String
    Dim CollectionTable As String
    Dim PrnHead As String
    ''' <summary>
    ''' These Integer counters start at 0 for each new form instance. They are not reset
    ''' automatically between uses of the same instance.
    ''' </summary>
    Dim PageNo, IntLineSet, PrnLine, PrintedLine, PresentLine As Integer
    Dim RecTotal As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' TRANS and MAINS are separate SqlTransaction references, and each stays Nothing until a
    ''' transaction is assigned to it.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    ''' <summary>
    ''' EReceiptNo is a Long and ERefNo is a Double, so the two numbers follow different rules for
    ''' rounding and range.
    ''' </summary>
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double

    ''' <summary>
    ''' These codes are Double and default to 0. A lookup that never assigns them leaves 0 in place
    ''' rather than raising an error.
    ''' </summary>
    Dim CGSTCODE, SGSTCODE, IGSTCODE As Double
    Dim SALESACCODE As Double
    Dim CategoryCode As String
    ''' <summary>
    ''' These running values default to 0 and persist between calls. Any new calculation must clear
    ''' them first, or the earlier totals add into the new result.
    ''' </summary>
    Dim TotAmount As Double
    Dim TotPieces As Double
    Dim Amount As Double
    Dim Tax As Double
End Class
