' Stand-in for the webcam: not a camera driver. Its camera is the image files in the working
' folder's webcam/ subfolder, in name order and looping; no folder or no files give no frames,
' as with an unplugged camera.
Public Class WebCamCapture
    Inherits UserControl

    Public Event ImageCaptured(ByVal source As Object, ByVal e As WebcamEventArgs)

    Public Property CaptureWidth As Integer
    Public Property CaptureHeight As Integer
    Public Property FrameNumber As Integer

    Private WithEvents m_timer As New Timer

    Public Property TimeToCapture_milliseconds As Integer
        Get
            Return m_timer.Interval
        End Get
        Set(ByVal value As Integer)
            m_timer.Interval = value
        End Set
    End Property

    Public Sub Start(ByVal frameNum As Integer)
        FrameNumber = frameNum
        m_timer.Start()
    End Sub

    Public Sub [Stop]()
        m_timer.Stop()
    End Sub

    Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        If Not Directory.Exists("webcam") Then Return
        Dim files() As String = Directory.GetFiles("webcam")
        If files.Length = 0 Then Return
        Array.Sort(files, StringComparer.Ordinal)
        Using img As Image = Image.FromFile(files(FrameNumber Mod files.Length))
            FrameNumber += 1
            RaiseEvent ImageCaptured(Me, New WebcamEventArgs With {.WebCamImage = New Bitmap(img, CaptureWidth, CaptureHeight)})
        End Using
    End Sub

End Class

Public Class WebcamEventArgs
    Inherits EventArgs

    Public WebCamImage As Image
End Class
