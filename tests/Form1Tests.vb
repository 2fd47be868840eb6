Imports System.Configuration
Imports System.Data.Odbc
Imports System.Drawing.Imaging
Imports System.Reflection

' Drives Form1 as a user does, in a working folder of its own with users alice (a round red
' face) and bob (a square blue face), and the camera fed from webcam/.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Saved for Dispose; the stubs read training/, testing/ and webcam/ relative to the current
    ''' folder.
    ''' </summary>
    Private ReadOnly m_home As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own randomly named temp
    ''' folder.
    ''' </summary>
    Private ReadOnly m_dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_form As Form1

    Public Sub New()
        Directory.CreateDirectory(m_dir)
        Directory.SetCurrentDirectory(m_dir)
        For Each folder As String In {"training", "testing", "webcam"}
            Directory.CreateDirectory(folder)
        Next
        DrawFace("training/alice.png", True)
        DrawFace("training/bob.png", False)
        ' The schema script is found through BaseDirectory because the current folder now points
        ' at the temp folder, not at the test binaries.
        Using con As New OdbcConnection(ConfigurationManager.AppSettings("dCon.ConnectionString"))
            con.Open()
            Dim schema As New OdbcCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UserTab.sql")), con)
            schema.ExecuteNonQuery()
            For Each user As String In {"alice", "bob"}
                ' ODBC binds ? markers by position, so the values are added in column order. Each
                ' Image is the file drawn above, and each password is the name plus -pw.
                Dim insert As New OdbcCommand("INSERT INTO UserTab (UserName, [Password], [Image]) VALUES (?, ?, ?)", con)
                insert.Parameters.AddWithValue("UserName", user)
                insert.Parameters.AddWithValue("Password", user & "-pw")
                insert.Parameters.AddWithValue("Image", user & ".png")
                insert.ExecuteNonQuery()
            Next
        End Using
        m_form = New Form1
        m_form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_form.Close()
        ' The working folder is moved back out before the temp folder and everything in it is
        ' deleted.
        Directory.SetCurrentDirectory(m_home)
        Directory.Delete(m_dir, True)
    End Sub

    <Fact>
    Public Sub PreviewShowsFramesAtTheSetSpeedUntilStopped()
        DrawFace("webcam/1.png", True)
        m_form.btnPreview.PerformClick()
        Assert.Equal("Stop", m_form.btnPreview.Text)
        Assert.Equal(Color.Red, m_form.btnPreview.ForeColor)
        Assert.True(m_form.btnClick.Enabled)
        WaitFor(Function() m_form.PictPreview.Image IsNot Nothing)

        m_form.NumericUpDown1.Value = 80
        m_form.btnSetTime.PerformClick()
        Assert.Equal(80, m_form.WebCamCapture.TimeToCapture_milliseconds)
        m_form.PictPreview.Image = Nothing
        WaitFor(Function() m_form.PictPreview.Image IsNot Nothing)

        m_form.btnPreview.PerformClick()
        Assert.Equal("Preview", m_form.btnPreview.Text)
        Assert.False(m_form.btnClick.Enabled)
        ' Stopping must leave the preview empty, and 300 ms of pumping must bring no new frame.
        Pump(300)
        Assert.Null(m_form.PictPreview.Image)
    End Sub

    <Fact>
    Public Sub ClickCapturesTheFrameAndDoneStopsTheCamera()
        DrawFace("webcam/1.png", True)
        DrawFace("webcam/2.png", False)
        CaptureFrame()
        Dim captured As Image = m_form.PictImage.Image
        Assert.NotNull(captured)
        ' Same compares references: the preview holds the captured object itself.
        Assert.Same(captured, m_form.PictPreview.Image)
        Assert.True(m_form.btnReg.Enabled)
        ' Done has stopped the camera, so the captured frame stays in the preview.
        Pump(300)
        Assert.Same(captured, m_form.PictPreview.Image)
    End Sub

    <Fact>
    Public Sub LoginChecksThePasswordThenTheFace()
        DrawFace("webcam/1.png", True)
        CaptureFrame()
        Assert.Equal("invalid username and password!", Login("alice", "wrong"))

        Assert.Equal("Image Login Successfull!", Login("alice", "alice-pw"))
        ' Pixel (64, 70) is inside the red ellipse and off the eyes, so unconverted red would give
        ' |R-G|+|G-B| near 255; the bound of 6 demands a gray probe while allowing for JPEG noise.
        Using probe As New Bitmap("testing/alice.jpg")
            Dim c As Color = probe.GetPixel(64, 70)
            Assert.InRange(Math.Abs(CInt(c.R) - c.G) + Math.Abs(CInt(c.G) - c.B), 0, 6)
        End Using

        Assert.Equal("Image Login Failed!", Login("bob", "bob-pw"))

        ' The test expects TrackBar1 at 0 to reject even the matching face.
        m_form.TrackBar1.Value = 0
        Assert.Equal("Image Login Failed!", Login("alice", "alice-pw"))
    End Sub

    Private Sub CaptureFrame()
        m_form.btnPreview.PerformClick()
        WaitFor(Function() m_form.PictPreview.Image IsNot Nothing)
        m_form.btnClick.PerformClick()
        Assert.Equal("Done", m_form.btnPreview.Text)
        m_form.btnPreview.PerformClick()
    End Sub

    ' Clicks Login and closes the message box it shows, returning the box's text.
    Private Function Login(ByVal user As String, ByVal password As String) As String
        m_form.txtuser.Text = user
        m_form.txtPass.Text = password
        Dim text As String = Nothing
        ' The box is modal, so the click below returns only once the box closes; this WinForms
        ' timer ticks inside the box's message loop and closes it from there.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    ' The box is found by type name and a private field through reflection, so
                    ' this works only where the box is a managed Form listed in
                    ' Application.OpenForms.
                    If box.GetType().Name = "MessageBoxForm" Then
                        text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                        closer.Stop()
                        box.Close()
                        Exit For
                    End If
                Next
            End Sub
        closer.Start()
        m_form.btnReg.PerformClick()
        closer.Dispose()
        Return text
    End Function

    ''' <summary>
    ''' Draws 160 x 120 on white: a red ellipse or a blue rectangle, with identical black eyes, so
    ''' the two users differ in shape and colour only.
    ''' </summary>
    Private Shared Sub DrawFace(ByVal file As String, ByVal round As Boolean)
        Using bm As New Bitmap(160, 120), g As Graphics = Graphics.FromImage(bm)
            g.Clear(Color.White)
            If round Then
                g.FillEllipse(Brushes.Red, 40, 10, 80, 100)
            Else
                g.FillRectangle(Brushes.Blue, 20, 20, 120, 80)
            End If
            g.FillEllipse(Brushes.Black, 60, 40, 12, 12)
            g.FillEllipse(Brushes.Black, 88, 40, 12, 12)
            bm.Save(file, ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Polls for up to 5 seconds, then asserts, so a condition that never holds fails the test
    ''' rather than hanging it.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(5)
        While Not condition() AndAlso Now < deadline
            Pump(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' Runs the message loop by hand for at least one pass; the form's timer ticks only fire in
    ''' here.
    ''' </summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim deadline As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < deadline
    End Sub

End Class
