' Replacement of the outside face recognition library: eigenface (PCA) recognition of the probe
' image in testing/ against the training images in training/, both in the working folder.
Imports MathNet.Numerics.LinearAlgebra

Public Class SampleFaceRec

    Public matchString As String
    Public dE As Double
    Public dM As Double

    Private m_training() As String
    Private m_probe() As String

    Public Sub loadTrainingNames(ByVal names() As String)
        m_training = names
    End Sub

    Public Sub loadProbeNames(ByVal names() As String)
        m_probe = names
    End Sub

    Public Sub RunThis()
        Dim size As Size
        Using first As Image = Image.FromFile(Path.Combine("training", m_training(0)))
            size = first.Size
        End Using
        Dim n As Integer = m_training.Length
        Dim faces(n - 1)() As Double
        For i As Integer = 0 To n - 1
            faces(i) = LoadGray(Path.Combine("training", m_training(i)), size)
        Next
        Dim probe() As Double = LoadGray(Path.Combine("testing", m_probe(0)), size)

        ' the mean face, and each face's difference from it
        Dim mean(probe.Length - 1) As Double
        For Each face As Double() In faces
            For k As Integer = 0 To mean.Length - 1
                mean(k) += face(k) / n
            Next
        Next
        For Each face As Double() In faces.Concat({probe})
            For k As Integer = 0 To mean.Length - 1
                face(k) -= mean(k)
            Next
        Next

        ' eigenfaces from the small N x N matrix of the differences
        Dim evd = Matrix(Of Double).Build.Dense(n, n, Function(i, j) Dot(faces(i), faces(j))).Evd(Symmetricity.Symmetric)
        Dim largest As Double = evd.EigenValues.Max(Function(v) v.Real)
        Dim eigenfaces As New List(Of Double())
        Dim sigma As New List(Of Double)
        For c As Integer = 0 To n - 1
            Dim lambda As Double = evd.EigenValues(c).Real
            If lambda > largest * 0.000000001 Then
                Dim u(mean.Length - 1) As Double
                For i As Integer = 0 To n - 1
                    For k As Integer = 0 To u.Length - 1
                        u(k) += evd.EigenVectors(i, c) * faces(i)(k) / Math.Sqrt(lambda)
                    Next
                Next
                eigenfaces.Add(u)
                ' the training faces' weights on u have mean 0 and variance lambda / n
                sigma.Add(Math.Sqrt(lambda / n))
            End If
        Next

        ' projections into face space
        Dim weights = faces.Select(Function(face) eigenfaces.Select(Function(u) Dot(u, face)).ToArray()).ToArray()
        Dim probeWeights() As Double = eigenfaces.Select(Function(u) Dot(u, probe)).ToArray()

        dE = Double.MaxValue
        For i As Integer = 0 To n - 1
            Dim e As Double = 0
            Dim m As Double = 0
            For c As Integer = 0 To sigma.Count - 1
                Dim d As Double = probeWeights(c) - weights(i)(c)
                e += d * d
                m += (d / sigma(c)) ^ 2
            Next
            If Math.Sqrt(e) < dE Then
                dE = Math.Sqrt(e)
                dM = Math.Sqrt(m)
                matchString = m_training(i)
            End If
        Next
    End Sub

    Private Shared Function LoadGray(ByVal file As String, ByVal size As Size) As Double()
        Using img As Image = Image.FromFile(file), bm As New Bitmap(img, size)
            Dim gray(size.Width * size.Height - 1) As Double
            For y As Integer = 0 To size.Height - 1
                For x As Integer = 0 To size.Width - 1
                    Dim c As Color = bm.GetPixel(x, y)
                    gray(y * size.Width + x) = 0.3 * c.R + 0.59 * c.G + 0.11 * c.B
                Next
            Next
            Return gray
        End Using
    End Function

    Private Shared Function Dot(ByVal a() As Double, ByVal b() As Double) As Double
        Dim s As Double = 0
        For k As Integer = 0 To a.Length - 1
            s += a(k) * b(k)
        Next
        Return s
    End Function

End Class
