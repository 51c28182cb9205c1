' Pressing Enter in the party combo reads a customer code from its text and loads that customer's
' unsettled bills from Outstanding into the Msf grid. Each bill gets one grid row showing
' receipts, payments, balance and age in days, and the totals go into three text boxes. The
' customer's name and non-blank address and contact fields are then listed in LstName, and focus
' moves to CboColl. Pressing F1 instead refills the combo from Customer, filtered by CboCategory
' unless that is blank or ALL.
Imports System.Data.SqlClient
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backtick, so "ABC`12" gives 12. With no
            ' backtick, InStr returns 0, Mid starts at 1 and the whole text is parsed, so "ABC"
            ' gives 0 and is rejected.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            Dim SqlQry As String
            Dim MyTable As SqlDataReader
            ' The subquery keeps only bill numbers whose receipts minus payments is nonzero, so
            ' settled bills drop out. Rows flagged de='Y' and rows with empty bill numbers are
            ' excluded. Sorting by BillNo then RDate keeps each bill's rows together, which the
            ' grouping loop below depends on.
            SqlQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' " & _
                     " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
            MyTable = RENRIVIK.SKDATA(SqlQry, TranCon)
            With Msf
                .Clear()
                ' Only the header row remains; bill rows are appended as they are read.
                .Rows.Count = 1
                .Cols.Count = 8
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate" : .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment" : .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance" : .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                ' The hidden column still holds each row's bill number.
                .Cols(7).Width = 0
                Dim InvDt As Date
                Dim PreBillNo As String = ""
                While MyTable.Read()
                    ' A new grid row starts only when the bill number changes, compared
                    ' case-insensitively and trimmed. Because of the sort order, the first row of
                    ' each bill is its earliest entry.
                    If Trim(UCase(PreBillNo)) <> Trim(UCase(MyTable("billno") & "")) Then
                        ' InvDt keeps that earliest date for the age in days computed below.
                        InvDt = Format(MyTable("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        InvDt = Format(MyTable("Rdate"), "dd/MMM/yyyy")
                        PreBillNo = MyTable("billno") & ""
                        .Item(.Row, 0) = Format(MyTable("RDate"), "dd/MMM/yyyy") : .Item(.Row, 7) = MyTable("BillNo") & ""
                        .Item(.Row, 1) = MyTable("RecIssNo") & ""
                    End If
                    ' Only RecIss "R" counts as a receipt; any other value, including empty, is
                    ' added to the payment column.
                    If Trim(UCase(MyTable("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(MyTable("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(MyTable("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(MyTable("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(MyTable("Amount") & ""), "0.00")
                    End If
                    ' The balance is recomputed after every row, so it ends as receipts minus
                    ' payments, e.g. 500 received and 200 paid gives 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Age is counted from the bill's first date to the transaction date picker,
                    ' and is rewritten on each row of the bill.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, InvDt, DtpTranDate.Value)

                End While
                ' A positive total means receipts exceed payments.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            MyTable.Close()
            Dim MyList As ListView = LstName
            MyList.Items.Clear()
            ' Clear also removes the columns, which the loop rebuilds.
            MyList.Clear()
            MyTable = RENRIVIK.SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            ' R counts matching customer rows; staying 0 means the code was not found.
            R = 0
            While MyTable.Read()
                ' The single column header carries the customer name; the address lines follow as
                ' items.
                MyList.Clear()
                MyList.Columns.Add(IIf((MyTable("cusname") & "") = "", "", MyTable("cusname")), 500, HorizontalAlignment.Left)
                Dim CurAdd As String = ""
                CurAdd = IIf((MyTable("sof") & "") = "", "", MyTable("sof"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("cof") & "") = "", "", MyTable("cof"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("doorno") & "") = "", "", MyTable("doorno"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("add1") & "") = "", "", MyTable("add1"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("add2") & "") = "", "", MyTable("add2"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("add3") & "") = "", "", MyTable("add3"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("area") & "") = "", "", MyTable("area"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                ' City and pincode share one line separated by three spaces. Trim drops the
                ' padding when either is empty, and the line is skipped when both are empty.
                CurAdd = IIf((MyTable("city") & "") = "", "", MyTable("city")) & "   " & IIf((MyTable("pincode") & "") = "", "", MyTable("pincode"))

                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("phone") & "") = "", "", MyTable("phone"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                CurAdd = ""
                CurAdd = IIf((MyTable("cell") & "") = "", "", MyTable("cell"))
                If Trim(CurAdd) <> "" Then
                    MyList.Items.Add(Trim(CurAdd))
                End If
                R = R + 1
            End While
            If R = 0 Then MsgBox("Party Name Invalid")
            MyTable.Close()
            MyList = Nothing
            ' CboColl must hold at least one item, or Items(0) throws.
            CboColl.Text = CboColl.Items(0)
            CboColl.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                ' The refilled combo returned by FillComboBox1 replaces CmbParty.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                ' Single quotes are doubled so the category text stays inside the SQL literal.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Passing 0 restores the combo's back colour when focus leaves.
        BackColorSk(sender, 0)
    End Sub


End Class
