' Prints the header of a repair-charges document to file number 1, which must already be open. It
' sends printer escape sequences, then a heading centred in 40 columns, then paired rows: the left
' column comes from COM, add1, add2, Area, City and phone, and the right from CusName and the
' C-prefixed fields. Invoice number and date follow between dashed rules, and IntLineSet is reset
' for the body.
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        PrintLine(1, Chr(27) & "C" & "#")
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))

        Dim Rcount(10) As String
        Dim Str As String

        Str = StrHead
        ' Centres within 40 columns, e.g. a 10-character heading gets (40-10)/2 = 15 leading
        ' spaces.
        Str = Space(Format((40 - Len(Str)) / 2, "0")) & Str
        PrintLine(1, Chr(27) & "! " & Str & Chr(27) & "!" & Chr(1))

        ' LSet pads or truncates to a fixed width so the columns line up.
        Rcount(0) = LSet(Trim(COM), 20)
        Rcount(1) = LSet(CusName, 40)

        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Rcount(0) & Chr(15) & Space(4) & Rcount(1) & Chr(27) & "H" & Chr(27) & "!" & " " & Chr(27) & "!" & Chr(1))

        ' Blank address parts are dropped together with their separators.
        Str = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        Rcount(0) = LSet(Str, 44)
        Rcount(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 51)
        ' Each row is 44 + 1 + 51 = 96 characters wide.
        PrintLine(1, Rcount(0) & Space(1) & Rcount(1))

        Str = Trim(Area)
        Rcount(0) = LSet(Str, 44)
        Str = Trim(CAdd2)
        Rcount(1) = LSet(Str, 51)
        PrintLine(1, Rcount(0) & Space(1) & Rcount(1))

        Str = Trim(City)
        Rcount(0) = LSet(Str, 44)
        Str = Trim(CArea)
        Rcount(1) = LSet(Str, 51)
        PrintLine(1, Rcount(0) & Space(1) & Rcount(1))

        Str = "Phone : " & Trim(phone)
        Rcount(0) = LSet(Str, 44)
        ' The hyphen is added only when a pincode exists, e.g. "CityName-600001".
        Str = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        Rcount(1) = LSet(Str, 51)
        PrintLine(1, Rcount(0) & Space(1) & Rcount(1))

        Rcount(0) = LSet("GST No: 33ABCDE1234F1Z5", 44)
        Rcount(1) = LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " & Trim(CTinNo)), 51)
        PrintLine(1, Rcount(0) & Space(1) & Rcount(1))

        Rcount(0) = LSet("UDAYAM Reg. TN-00-0000000", 44)
        PrintLine(1, Rcount(0))

        Rcount(0) = LSet("DL.No : TN00000000", 44)
        ' The comma is added only when both phone and cell are non-blank.
        Str = "Ph: " & CPhone & IIf(Trim(CPhone) <> "" And Trim(CCell) <> "", ", ", "") & CCell
        Rcount(1) = LSet(Str, 51)
        PrintLine(1, Rcount(0) & Space(1) & Rcount(1))

        Str = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Str)
        Rcount(0) = LSet("Inv.No: " & Trim(CBillNo), 20)
        ' RSet right-aligns the date within 28 characters.
        Rcount(1) = RSet("Date  : " & CBillDate, 28)
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Rcount(0) & Rcount(5) & Rcount(1) & Chr(27) & "H")

        Str = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Str)

        ' Line counting restarts at zero after the header.
        IntLineSet = 0
    End Sub


End Class
