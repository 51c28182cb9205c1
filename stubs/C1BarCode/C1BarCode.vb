' Stands in for the ComponentOne barcode control (C1.Win.C1BarCode.C1BarCode) that FrmSales places,
' hidden, on a panel and sets up in its designer (BarHeight and plain Control properties): a control
' that paints its Text as a Code 39 barcode, BarHeight pixels high.
Imports System.Drawing
Imports System.Windows.Forms

Public Class C1BarCode
    Inherits Control

    ' Code 39: a character is 5 bars and 4 spaces, 3 of the 9 wide. The characters go in groups of
    ' ten; the group gives the place of the one wide space, the place in the group the two wide bars
    ' (the 1-2-4-7 weights of the digits 1..9, 0). $ / + % have narrow bars and three wide spaces.
    Private Const Chars = "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ-. *"
    Private Shared ReadOnly Bars() As String = {"wnnnw", "nwnnw", "wwnnn", "nnwnw", "wnwnn", "nwwnn", "nnnww", "wnnwn", "nwnwn", "nnwwn"}
    Private Shared ReadOnly Spaces() As String = {"nwnn", "nnwn", "nnnw", "wnnn"}
    Private Const Specials = "$/+%"
    Private Shared ReadOnly SpecialSpaces() As String = {"wwwn", "wwnw", "wnww", "nwww"}
    Private BarHeightValue As Integer

    Public Property BarHeight As Integer
        Get
            Return BarHeightValue
        End Get
        Set(value As Integer)
            BarHeightValue = value
            Invalidate()
        End Set
    End Property

    ' The 9 elements of a character, bar first, "n" narrow and "w" wide; Nothing if not encodable.
    Private Shared Function Pattern(c As Char) As String
        Dim b, s As String, i = Chars.IndexOf(c), j = Specials.IndexOf(c)
        If i >= 0 Then
            b = Bars(i Mod 10) : s = Spaces(i \ 10)
        ElseIf j >= 0 Then
            b = "nnnnn" : s = SpecialSpaces(j)
        Else
            Return Nothing
        End If
        Return String.Concat(Enumerable.Range(0, 9).Select(Function(k) If(k Mod 2 = 0, b(k \ 2), s(k \ 2))))
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim code = String.Concat(("*" & UCase(Text).Replace("*", "") & "*").Select(AddressOf Pattern))
        ' A character takes 6 narrow and 3 wide (3 narrow each) elements and a narrow gap: 16 units.
        Dim unit = Math.Max(1, Width \ Math.Max(1, (code.Length \ 9) * 16)), x = 0
        For k = 0 To code.Length - 1
            Dim w = If(code(k) = "w"c, 3 * unit, unit)
            If k Mod 9 Mod 2 = 0 Then e.Graphics.FillRectangle(Brushes.Black, x, 0, w, BarHeightValue)
            x += w + If(k Mod 9 = 8, unit, 0)
        Next
    End Sub
End Class
