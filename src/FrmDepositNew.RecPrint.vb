' Builds a deposit receipt, deposit return or cash bill from the parameters stored in
' SupSalPrint.txt. It either hands printing to SKPrint, or writes printer-control text to
' SupSales.txt and sends it to the Prn device through a batch file. RecPrint reads the parameters,
' looks up the deposit and customer rows and sets the shared heading and customer fields. It then
' opens file number 1 and calls CompanyHead, which writes the heading block into that same open
' file and resets IntLineSet. RecPrint then appends one block per deposit row, pads the page and
' writes the total and footer.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        Dim DepDate As Date
        Dim DepItem, DepQty As Double
        Dim DepNo As String = ""
        Dim I, J, TotPageLines As Integer
        Dim Rdr As SqlDataReader
        Dim Dt As DataTable
        Dim Da As SqlDataAdapter
        Dim Db As SqlCommandBuilder
        Dim Cnn As SqlConnection
        Dim Amount As Double = 0.0
        Dim ONo As String = ""
        Dim Qry, PrnLine As String
        Dim DArr(10) As String
        Dim GridPrintHead As String = ""
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        J = 0
        Do While Not EOF(1)
            J = J + 1
            ap = LineInput(1)
            If J = 1 Then
                DepItem = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf J = 2 Then
                DepQty = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf J = 3 Then
                ONo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf J = 4 Then
                GridPrintHead = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf J = 5 Then
                ' Assigning a string to a Date or Double converts it implicitly, so non-numeric or
                ' non-date text raises an error here.
                DepDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Round-trips through dd/MMM/yyyy so the date carries no time part and matches the
                ' rdate text used in the queries.
                DepDate = CDate(DepDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Answering Yes prints through SKPrint and returns before SupSales.txt is written, so none
        ' of the text-mode steps below run.
        If MsgBox("Lazer", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SKPrintDialog.ShowDialog()
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.DefaultPageSettings.Landscape = False
            SKPrint.Print()
            Exit Sub
        End If
        ' File number 1 must be open before CompanyHead runs, because CompanyHead writes to the
        ' same number.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Qry = Trim(com)
        ' Chooses the heading: a matching row with RecIss "I" gives "DEPOSIT RETURN ", any other
        ' match gives "CYLINDER DEPOSIT RECEIPT", and no match gives "CASH BILL" with DepNo left
        ' empty.
        Rdr = SKDATA("Select * from DEPOSITOUTSTANDINGS S where refno=" & Val(DepItem) & " and RecIssNo=" & Val(DepQty) & " and yearcontrol='" & Replace(Trim(GridPrintHead), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & DepDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        If Rdr.Read = True Then
            DepNo = Trim(Rdr.Item("DepositNo") & "")
            Qry = "CYLINDER DEPOSIT RECEIPT"
            If UCase(Trim(Rdr.Item("RecIss") & "")) = "I" Then
                Qry = "DEPOSIT RETURN "
            End If
            Rdr.Close()
        Else
            Rdr.Close()
            Qry = "CASH BILL"
        End If
        ' CompanyHead reads StrHead for the title. The customer fields are cleared so that a
        ' missing customer prints blanks rather than the previous receipt's values.
        StrHead = Qry
        CusName = ""
        CDoorno = ""
        CAdd1 = ""
        CAdd2 = ""
        CArea = ""
        CCity = ""
        CPincode = ""
        CPhone = ""
        CCell = ""
        CTinNo = ""
        CBillDate = ""
        CBillNo = ""
        CGstNo = ""
        ' Runs on MainCon but reaches the deposit table through the TRANDB prefix, taking the
        ' customer code of the first matching deposit row.
        Rdr = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.DEPOSITOUTSTANDINGS S " & _
            "where refno=" & Val(DepItem) & " and RecIssNo=" & Val(DepQty) & " and yearcontrol='" & Replace(Trim(GridPrintHead), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & DepDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Rdr.Read = True Then
            CusName = Rdr.Item("cusname") & ""
            CDoorno = Trim(Rdr.Item("doorno") & "")
            CAdd1 = Trim(Rdr.Item("add1") & "")
            CAdd2 = Rdr.Item("add2") & ""
            CArea = Trim(Rdr.Item("area") & "")
            CCity = Trim(Rdr.Item("city") & "")
            CPincode = Trim(Rdr.Item("pincode") & "")
            CTinNo = Trim(Rdr.Item("TinNo") & "")
            CPhone = Trim(Rdr.Item("phone") & "")
            CCell = Trim(Rdr.Item("cell") & "")
            CGstNo = Trim(Rdr.Item("GstNos") & "")
        End If
        Rdr.Close()
        CBillNo = Trim(DepQty)
        CBillDate = Format(DepDate, "dd/MMM/yyyy")
        ' Writes the heading block and sets IntLineSet to 0, so the body's line count starts
        ' fresh.
        CompanyHead(DepNo)
        Cnn = New SqlConnection
        Db = New SqlCommandBuilder
        Da = New SqlDataAdapter
        Dt = New DataTable
        Dt = New DataTable
        If Cnn.State <> ConnectionState.Closed Then Cnn.Close()
        Cnn.ConnectionString = TranStr
        Cnn.Open()
        ' Same filter as the heading lookup, so every deposit row for this receipt is printed and
        ' summed.
        Qry = "Select * from DEPOSITOUTSTANDINGS S where refno=" & Val(DepItem) & " and RecIssNo=" & Val(DepQty) & " and yearcontrol='" & Replace(Trim(GridPrintHead), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & DepDate.ToString("dd/MMM/yyyy") & "' "
        Da = New SqlDataAdapter(Qry, Cnn)
        Db = New SqlCommandBuilder(Da)
        Da.Fill(Dt)
        Cnn.Close()
        For R = 0 To Dt.Rows.Count - 1
            ' IntLineSet rises by two per row; remark lines are not counted.
            IntLineSet = IntLineSet + 1
            If Trim(Dt.Rows(R).Item("Remarks2") & "") <> "" Then
                PrintLine(1, "ID : " & Trim(Dt.Rows(R).Item("Remarks2") & ""))
            End If
            If Trim(Dt.Rows(R).Item("Remarks") & "") <> "" Then
                PrintLine(1, Trim(Dt.Rows(R).Item("Remarks") & ""))
            End If
            DArr(2) = LSet("Deposit Amount", 81)
            DArr(6) = RSet(Format(Val(Dt.Rows(R).Item("Amount") & ""), "0.00"), 15)
            Amount = Val(Amount) + Val(Dt.Rows(R).Item("Amount") & "")
            PrintLine(1, DArr(2) & DArr(6))
            IntLineSet = IntLineSet + 1
            PrintLine(1, "")
            If Trim(Dt.Rows(R).Item("Remarks1") & "") <> "" Then
                PrintLine(1, "TERMS & CONDITION :" & Trim(Dt.Rows(R).Item("Remarks1") & ""))
            End If
            If Trim(Dt.Rows(R).Item("Remarks3") & "") <> "" Then
                PrintLine(1, "PATIENT NAME      : " & Trim(Dt.Rows(R).Item("Remarks3") & ""))
            End If
            If Trim(Dt.Rows(R).Item("Remarks4") & "") <> "" Then
                PrintLine(1, "DOCTOR REF        : " & Trim(Dt.Rows(R).Item("Remarks4") & ""))
            End If
        Next
        ' Pads short receipts with blank lines. With one row, IntLineSet is 2 and TotPageLines is
        ' 3, so J runs from 3 to 6 and writes four blank lines. With three or more rows the loop
        ' writes nothing.
        TotPageLines = IntLineSet + 1
        For J = TotPageLines To 6
            PrintLine(1, "")
        Next
        Qry = "------------------------------------------------------------------------------------------------"
        ' Rounds the total to a whole number before it is printed with two decimals, so 1500.75
        ' becomes 1501 and prints as 1501.00.
        PrintLine(1, Qry) : DArr(0) = "TOTAL : Rs." : Amount = Format(Val(Amount), "0")
        DArr(1) = RSet(Format(Val(Amount), "0.00"), 12)
        ' Total line in expanded print, with double-strike switched on by ESC G and off by ESC H.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Space(25) & DArr(0) & DArr(1) & Chr(27) & "H")
        Qry = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Qry)
        PrintLine(1, "")
        Qry = "                  Here by I agree the above term & conditions and i will return "
        PrintLine(1, Qry)
        Qry = "                            the cylinders in good condition."
        PrintLine(1, Qry)
        PrintLine(1, "")
        PrintLine(1, "Subject to Salem juridiction")
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, Space(35) & "Customer's Signature                      For MODEL TRADERS")
        ' Form feed ejects the page after the footer.
        PrintLine(1, Chr(12))
        ' The file must be closed before the batch copies it to the printer.
        FileClose(1)
        ' The batch is created only when it is absent; an existing SupSalPrint.Bat is used as it
        ' stands.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\SupSales.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Each Yes sends another copy. No is the default button, so pressing Enter stops printing.
        ' Shell starts the batch without waiting for it to finish.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "T.Sample") = MsgBoxResult.Yes
            Shell(SKCurDir & "\SupSalPrint.Bat", AppWinStyle.MinimizedFocus)
        Loop
    End Sub
    ''' <summary>
    ''' Writes the heading block to file number 1, which the caller must already have open. Company
    ''' details go in a 44-wide left column and customer details in a 51-wide right column, one
    ''' space apart. The method ends by zeroing IntLineSet for the body count.
    ''' </summary>
    Private Sub CompanyHead(ByVal DepositNo As String)
        Dim DArr(10) As String, Qry As String
        ' ESC C followed by a count sets the page length in lines.
        PrintLine(1, Chr(27) & "C" & Chr(35))
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))
        Qry = StrHead
        ' Centres the title in 40 columns; "CYLINDER DEPOSIT RECEIPT" has 24 characters, so (40 -
        ' 24) / 2 gives 8 leading spaces.
        Qry = Space(Format((40 - Len(Qry)) / 2, "0")) & Qry
        PrintLine(1, Chr(27) & "! " & Qry & Chr(27) & "!" & Chr(1))
        DArr(0) = LSet(Trim(com), 20) : DArr(1) = LSet(CusName, 40)
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & DArr(0) & Chr(15) & Space(4) & DArr(1) & Chr(27) & "H" & Chr(27) & "! " & Chr(27) & "!" & Chr(1))
        ' Joins the two address parts and skips blank ones; each part that is kept carries its own
        ' trailing comma.
        Qry = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        DArr(0) = LSet(Qry, 44) : DArr(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        Qry = Trim(area) : DArr(0) = LSet(Qry, 44) : Qry = Trim(CAdd2) : DArr(1) = LSet(Qry, 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        Qry = Trim(city) : DArr(0) = LSet(Qry, 44) : Qry = Trim(CArea) : DArr(1) = LSet(Qry, 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        Qry = "Phone : " & Trim(phone)
        DArr(0) = LSet(Qry, 44) : Qry = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        DArr(1) = LSet(Qry, 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        Qry = ""
        DArr(0) = LSet(Qry, 44) : Qry = "GstNo : " & Trim(CGstNo)
        DArr(1) = LSet(Qry, 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        DArr(0) = LSet("GST No : 33AAAAA0000A1Z0", 44)
        DArr(1) = LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " & Trim(CTinNo)), 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        DArr(0) = LSet("UDAYAM Reg. TN-00-0000000", 44)
        PrintLine(1, DArr(0))
        DArr(0) = LSet("DL.No : TN00000000", 44)
        ' The comma between phone and cell is added only when both are non-blank.
        Qry = "Ph: " & CPhone & IIf(Trim(CPhone) <> "" And Trim(CCell) <> "", ", ", "") & CCell
        DArr(1) = LSet(Qry, 51)
        PrintLine(1, DArr(0) & Space(1) & DArr(1))
        Qry = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Qry)
        ' Deposit number padded to 20 characters on the left, date right-aligned in 28.
        DArr(0) = LSet("Dep.No: " & Trim(DepositNo), 20) : DArr(1) = RSet("Date  : " & CBillDate, 28)
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & DArr(0) & DArr(5) & DArr(1) & Chr(27) & "H")
        Qry = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Qry)
        IntLineSet = 0
    End Sub
    Private Sub DtpDepDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDepDate.ValueChanged

    End Sub

    Private Sub CboIdProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboIdProof.SelectedIndexChanged

    End Sub

    Private Sub TxtRemarks1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks1.TextChanged

    End Sub

    Private Sub TxtRemarks2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks2.TextChanged

    End Sub

    Private Sub TxtPatientName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPatientName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPatientName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPatientName.KeyDown
        ' Enter moves focus to the doctor field.
        If e.KeyCode = Keys.Enter Then TxtDoctor.Focus()
    End Sub

End Class
