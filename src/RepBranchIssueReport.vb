Imports System.Data.SqlClient

''' <summary>
''' The print view of purchase orders, PO invoices and proforma invoices: the headings the
''' screens set, and the lines of the print table that the screen filled for this node
''' (chosen by BranchIssueFilter). It shows the report on screen; it renders no printed layout.
''' </summary>
Public Class RepBranchIssueReport
    Inherits Form

    Public LblReportName As New Label, LblHead As New Label, LblSite As New Label, LblMeterial As New Label
    Public LblVehicle As New Label, LblDate As New Label, LblTrans As New Label
    Public WithEvents CmdReport As New Button
    Public GridReport As New DataGridView

    Public Sub New()
        WindowState = FormWindowState.Maximized
        Dim Top As Integer = 5
        For Each Lbl As Label In New Label() {LblReportName, LblVehicle, LblHead, LblSite, LblMeterial, LblTrans, LblDate}
            Lbl.SetBounds(10, Top, 700, 20)
            Top += 22
            Controls.Add(Lbl)
        Next
        CmdReport.Text = "&Report"
        CmdReport.SetBounds(720, 5, 90, 28)
        GridReport.SetBounds(10, Top + 5, 980, 450)
        GridReport.ReadOnly = True
        Controls.AddRange(New Control() {CmdReport, GridReport})
    End Sub

    Public Sub CmdReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdReport.Click
        Dim Table As String = "POPrint"
        If BranchIssueFilter = "POINVOICE" Then Table = "POPrint" & Trim(Node_Id)
        If BranchIssueFilter = "PROFORMAINVOICE" Then Table = "ProformaInvociePrint" & Trim(Node_Id)
        Dim Lines As New DataTable
        Using Con As New SqlConnection(TranStr)
            Dim Ada As New SqlDataAdapter("select * from " & Table & " order by IntLineSet", Con)
            Ada.Fill(Lines)
        End Using
        GridReport.DataSource = Lines
    End Sub
End Class
