' Designer half of a Windows Form, holding the constructor, disposal and the control and state
' fields that the rest of the class works with; the constructor must call InitializeComponent
' before any control is used.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is Nothing when no designer component needed one, and disposing is
            ' False on the finalizer path, where managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents CboProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CboDcType As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents MSFEmpty As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FramePicture As System.Windows.Forms.Panel
    Friend WithEvents TxtPictPath As System.Windows.Forms.ComboBox
    Friend WithEvents PhotoPictureV As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' In VB.NET this one Dim makes both hCap and Entmode Integer.
    ''' </summary>
    Dim hCap, Entmode As Integer
    Dim StrColumn, StrInsert As String 'Variable used for Insert sql statement.
    Dim skcon As String
    Dim R As Integer
    ''' <summary>
    ''' Both transaction fields stay Nothing until assigned.
    ''' </summary>
    Dim TRANS As System.Data.SqlClient.SqlTransaction
    Dim MAINS As SqlTransaction

    Private ViewShowTF As Boolean
End Class
