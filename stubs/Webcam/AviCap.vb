' Stands in for the Windows video-capture calls that FrmGasDC makes unqualified (avicap32's
' capCreateCaptureWindow and user32's SendMessage to that window) and for the camera behind them:
' there is no camera device here, so each capture window reaches one plain device whose frame is
' blank. A window answers the capture messages FrmGasDC sends (driver connect and disconnect,
' preview on/off and rate) with 1 (done) and any other window or message with 0.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Public Module AviCap
    Private Const WM_CAP_DRIVER_CONNECT = 1034, WM_CAP_DRIVER_DISCONNECT = 1035
    Private Const WM_CAP_FILE_SAVEDIB = 1049, WM_CAP_SET_PREVIEW = 1074, WM_CAP_SET_PREVIEWRATE = 1076
    ' The capture windows made so far, by handle: True while the device is connected.
    Private ReadOnly Connected As New Dictionary(Of Integer, Boolean)

    Public Function capCreateCaptureWindow(lpszWindowName As String, dwStyle As Integer, x As Integer, y As Integer, nWidth As Integer, nHeight As Integer, hWndParent As Integer, nID As Integer) As Integer
        SyncLock Connected
            Dim hWnd = Connected.Count + 1
            Connected(hWnd) = False
            Return hWnd
        End SyncLock
    End Function

    Public Function SendMessage(hWnd As Integer, wMsg As Integer, wParam As Integer, lParam As Integer) As Integer
        SyncLock Connected
            If Not Connected.ContainsKey(hWnd) Then Return 0
            Select Case wMsg
                Case WM_CAP_DRIVER_CONNECT, WM_CAP_DRIVER_DISCONNECT
                    Connected(hWnd) = (wMsg = WM_CAP_DRIVER_CONNECT)
                    Return 1
                Case WM_CAP_SET_PREVIEW, WM_CAP_SET_PREVIEWRATE
                    Return If(Connected(hWnd), 1, 0)
            End Select
            Return 0
        End SyncLock
    End Function

    ' SendMessage with a string lParam: WM_CAP_FILE_SAVEDIB writes the current frame, a blank
    ' 640x480 bitmap, to the file named by lParam.
    Friend Function SendMessage(hWnd As Integer, wMsg As Integer, wParam As Integer, lParam As String) As Integer
        SyncLock Connected
            If wMsg <> WM_CAP_FILE_SAVEDIB OrElse Not Connected.ContainsKey(hWnd) OrElse Not Connected(hWnd) Then Return 0
        End SyncLock
        Using frame As New Bitmap(640, 480), g = Graphics.FromImage(frame), f = File.Create(lParam)
            g.Clear(Color.White)
            frame.Save(f, ImageFormat.Bmp)
        End Using
        Return 1
    End Function
End Module
