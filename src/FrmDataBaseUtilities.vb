' Designer half of a Windows Forms form. It declares the form's controls as WithEvents fields so
' handlers in the partial class can bind to them, and holds form-level state including a
' SqlDataReader. It overrides Dispose to release the designer's component container before the
' base form.
Imports System.Data.SqlClient
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Components are disposed only on an explicit Dispose call (disposing True), not
            ' during finalization, and the Nothing check covers a form with no container
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FrameInstall As System.Windows.Forms.Panel
    Friend WithEvents CmdInstall As System.Windows.Forms.Button
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RadioDay As System.Windows.Forms.RadioButton
    Friend WithEvents Radiodate As System.Windows.Forms.RadioButton
    Friend WithEvents LblProcessing As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtFile As System.Windows.Forms.TextBox
    Friend WithEvents CmdBrowse As System.Windows.Forms.Button
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CboDatabase As System.Windows.Forms.ListView
    Friend WithEvents SKFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChkDataSyncronize As System.Windows.Forms.CheckBox

    Private adfun As Short
    Dim chk As Boolean
    Dim StrData As String
    Dim SKCount As Integer
    Public g As Short
    Dim R As Integer
    Dim CUSNO As Short
    Dim ad As Integer

    Dim SkCon As String
    Dim StrInsert, StrColumn, PStrInsert, PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double
    ''' <summary>
    ''' As a field, the reader's lifetime is tied to the form rather than to any single method call.
    ''' </summary>
    Dim Rs As SqlDataReader

End Class
