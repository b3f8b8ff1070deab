' Stands in for the webcam (a device): the SKWEBCAMARA / PELVONEX SKWEBCAM snapshot components and the avicap32
' capture window they drive (capCreateCaptureWindow, SendMessage WM_CAP_*). No camera is here: the frame is blank gray.
Namespace Global.SKWEBCAMARA
    Public Class SKWEBCAM
        ' Sends the capture window a message carrying a file name (WM_CAP_FILE_SAVEDIB: save the frame there).
        Public Function SKWeb(ByVal hCapWnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
            Return AviCap.SendMessage(hCapWnd, Msg, wParam, lParam)
        End Function
    End Class

    Public Class AviCap
        Public Const WM_CAP_DRIVER_CONNECT As Integer = &H40A, WM_CAP_DRIVER_DISCONNECT As Integer = &H40B
        Public Const WM_CAP_FILE_SAVEDIB As Integer = &H419, WM_CAP_SET_PREVIEW As Integer = &H432, WM_CAP_SET_PREVIEWRATE As Integer = &H434
        Private Shared ReadOnly Connected As New Collections.Generic.Dictionary(Of Integer, Boolean)

        ' A capture window needs a live parent window; its handle is a number of our own.
        Public Shared Function capCreateCaptureWindow(ByVal lpszWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, ByVal nID As Integer) As Integer
            If Windows.Forms.Control.FromHandle(New IntPtr(hWndParent)) Is Nothing Then Return 0
            SyncLock Connected
                Dim h As Integer = &H7C000 + Connected.Count + 1
                Connected(h) = False
                Return h
            End SyncLock
        End Function

        ' Answers as the capture driver does: TRUE (1) when done, FALSE (0) for an unknown window or no driver connected.
        Public Shared Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Object) As Integer
            SyncLock Connected
                If Not Connected.ContainsKey(hWnd) Then Return 0
                If wMsg = WM_CAP_DRIVER_CONNECT Then Connected(hWnd) = True : Return 1
                If Not Connected(hWnd) Then Return 0
                Select Case wMsg
                    Case WM_CAP_DRIVER_DISCONNECT : Connected(hWnd) = False
                    Case WM_CAP_FILE_SAVEDIB
                        ' Windows reads the frame back under any case of its name; the callers use the extension in lower case.
                        For Each Name In {CStr(lParam), IO.Path.ChangeExtension(CStr(lParam), IO.Path.GetExtension(CStr(lParam)).ToLowerInvariant())}
                            Using Frame As New Drawing.Bitmap(320, 240), G As Drawing.Graphics = Drawing.Graphics.FromImage(Frame), F As New IO.FileStream(Name, IO.FileMode.Create)
                                G.Clear(Drawing.Color.Gray)
                                Frame.Save(F, Drawing.Imaging.ImageFormat.Bmp)
                            End Using
                        Next
                    Case WM_CAP_SET_PREVIEW, WM_CAP_SET_PREVIEWRATE
                    Case Else : Return 0
                End Select
                Return 1
            End SyncLock
        End Function
    End Class
End Namespace

Namespace Global.PELVONEX
    Public Class SKWEBCAM
        Inherits Global.SKWEBCAMARA.SKWEBCAM
    End Class
End Namespace
