Imports System.Data.Odbc
Imports System.Drawing.Imaging
Imports System.IO
Imports FaceRec
Public Class Form1

    ''' <summary>
    ''' Set when btnClick freezes a frame and cleared when a new preview starts, so btnReg is
    ''' enabled only once a frame has actually been captured.
    ''' </summary>
    Private m_clicked As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The button's caption acts as a three-state switch: "Preview" starts capture and becomes
    ''' "Stop", "Stop" halts capture and returns to "Preview", and "Done" (set by btnClick) stops
    ''' capture and shows the frozen frame.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If btnPreview.Text = "Preview" Then
            ' Capture is stopped before the interval is assigned and restarted, so the new
            ' interval takes effect.
            WebCamCapture.Stop()
            WebCamCapture.TimeToCapture_milliseconds = NumericUpDown1.Value
            WebCamCapture.Start(0)
            PictImage.Image = Nothing
            m_clicked = False
            btnClick.Enabled = True
            btnPreview.Text = "Stop"
            btnPreview.ForeColor = Color.Red
        ElseIf btnPreview.Text = "Stop" Then
            WebCamCapture.Stop()
            btnClick.Enabled = False
            btnPreview.Text = "Preview"
            btnPreview.ForeColor = Color.Green
            PictPreview.Image = Nothing
        ElseIf btnPreview.Text = "Done" Then
            WebCamCapture.Stop()
            ' The preview box is overwritten with the frozen frame so the user sees exactly the
            ' image that will be used for login.
            PictPreview.Image = PictImage.Image
            If m_clicked Then
                btnReg.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The value is clamped into the control's range before being passed on as the capture interval
    ''' in milliseconds.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If NumericUpDown1.Value > NumericUpDown1.Maximum Then
            NumericUpDown1.Value = NumericUpDown1.Maximum
        ElseIf NumericUpDown1.Value < NumericUpDown1.Minimum Then
            NumericUpDown1.Value = NumericUpDown1.Minimum
        End If
        WebCamCapture.TimeToCapture_milliseconds = NumericUpDown1.Value
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebCamCapture.TimeToCapture_milliseconds = NumericUpDown1.Value
    End Sub

    Private Sub WebCamCapture_ImageCaptured(ByVal source As Object, ByVal e As WebCam_Capture.WebcamEventArgs) Handles WebCamCapture.ImageCaptured
        ' Each captured frame replaces the preview, so the preview always shows the latest frame
        ' until capture stops.
        PictPreview.Image = e.WebCamImage

    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        WebCamCapture.Stop()
    End Sub

    Private Sub btnSetTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetTime.Click
        ' Restarting capture makes it pick up the interval set earlier by NumericUpDown1.
        WebCamCapture.Stop()
        WebCamCapture.Start(0)

    End Sub

    Private Sub btnClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClick.Click
        ' Freezes the current preview frame as the login image and switches the preview button to
        ' its "Done" state.
        PictImage.Image = PictPreview.Image
        m_clicked = True
        btnPreview.Text = "Done"
        btnPreview.ForeColor = Color.Green
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        WebCamCapture.Stop()
        End
    End Sub

    ''' <summary>
    ''' Login is checked in two stages: the typed credentials must match a row, and then the
    ''' grayscale capture is run through the recognizer against all stored image names. The best
    ''' match must belong to the same user and score below the trackbar threshold.
    ''' </summary>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        ' Does the login 
        dCon.Open()
        Try
            comCheck.Parameters("UserName").Value = txtuser.Text
            comCheck.Parameters("Password").Value = txtPass.Text
            Dim dr As OdbcDataReader
            dr = comCheck.ExecuteReader()
            If dr.Read() Then
                dr.Close()

                dr = comGetCount.ExecuteReader()
                dr.Read()
                ' The stored image count sizes the name array; for example, n = 3 gives indices 0
                ' to 2.
                Dim n As Integer = dr(0)
                dr.Close()

                dr = comGetimages.ExecuteReader()
                Dim trainingNames(n - 1) As String
                Dim j As Integer = 0

                While dr.Read()
                    trainingNames(j) = dr(0).ToString
                    j += 1
                End While

                dr.Close()

                ' The probe is the file name under which the captured image is saved, one per
                ' user.
                Dim probe() As String = {txtuser.Text & ".jpg"}
                Dim bm As Bitmap = AltColorToGray(PictImage.Image)
                Me.Cursor = Cursors.WaitCursor
                Try
                    ' The target path is resolved and must lie inside the "testing" folder, so a
                    ' user name such as "..\x" resolves outside it and is rejected before saving.
                    Dim baseDir As String = Path.GetFullPath("testing")
                    Dim target As String = Path.GetFullPath(Path.Combine(baseDir, txtuser.Text & ".jpg"))
                    If Not target.StartsWith(baseDir & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                        Throw New ArgumentException("Invalid user name.")
                    End If
                    bm.Save(target, Imaging.ImageFormat.Jpeg)
                Catch exception As Exception
                    ' On any save failure the message is shown and the cursor is reset; the outer
                    ' Finally still closes the connection.
                    MsgBox(exception.Message)
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End Try
                PictImage.Image = bm
                Me.Cursor = Cursors.Arrow
                Dim recognizer As New SampleFaceRec
                recognizer.loadTrainingNames(trainingNames)
                recognizer.loadProbeNames(probe)
                recognizer.RunThis()

                ' The recognizer's best-matching image name is used to look up which user owns
                ' that image.
                comGetByImage.Parameters("Image").Value = recognizer.matchString
                dr = comGetByImage.ExecuteReader()
                If dr.Read() Then
                    Dim userName As String = dr(0)
                    ' Both conditions must hold: for example, with dM = 40 and a threshold of 50,
                    ' login succeeds only if the matched owner equals the typed name.
                    If userName = txtuser.Text And recognizer.dM < TrackBar1.Value Then
                        MessageBox.Show("Image Login Successfull!")
                    Else
                        MessageBox.Show("Image Login Failed!")
                    End If
                Else
                    MessageBox.Show("Error!")
                End If
                dr.Close()

            Else
                MessageBox.Show("invalid username and password!")
                dr.Close()
            End If
        Finally
            'close the connection
            dCon.Close()
        End Try

    End Sub

    Private Function AltColorToGray(ByVal img As Image) As Bitmap
        Dim b As New Bitmap(img.Width, img.Height)
        Dim g As Graphics = Graphics.FromImage(b)

        ' Each output channel receives 0.3R + 0.59G + 0.11B, while alpha passes through unchanged;
        ' pixel (100, 200, 50) becomes about 153.5 in all three channels.
        Dim colorMatrix As New ColorMatrix(New Single()() _
             {New Single() {0.3F, 0.3F, 0.3F, 0, 0}, _
              New Single() {0.59F, 0.59F, 0.59F, 0, 0}, _
              New Single() {0.11F, 0.11F, 0.11F, 0, 0}, _
              New Single() {0, 0, 0, 1, 0}, _
              New Single() {0, 0, 0, 0, 1}})

        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(colorMatrix)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height), 0, 0, _
            img.Width, img.Height, GraphicsUnit.Pixel, ia)
        g.Dispose()
        Return b
    End Function

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Shows the current match threshold that btnReg_Click compares against the recognizer
        ' distance.
        lblVal.Text = TrackBar1.Value
    End Sub

End Class
