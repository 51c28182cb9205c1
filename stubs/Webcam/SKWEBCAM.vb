' Stands in for the webcam helper SKWEBCAMARA.SKWEBCAM: SKWeb sends a capture message with a file
' name to a capture window (FrmGasDC's snapshot: WM_CAP_FILE_SAVEDIB to SKCurDir\<Node_Id>.jpg).
Public Class SKWEBCAM
    Public Function SKWeb(hWnd As Integer, wMsg As Integer, wParam As Integer, lParam As String) As Integer
        Return AviCap.SendMessage(hWnd, wMsg, wParam, lParam)
    End Function
End Class
