''' <summary>
''' One test a job of shared/JOBS.md, each driving the real Form1 as Startup does: shown, its
''' start timer run, mouse events raised on picSketch, buttons pressed with PerformClick.
''' </summary>
Public Class Form1Tests
    ' Where a new sketch is saved. Form1 joins it with a backslash, so under Mono it is one file
    ' of that name, which only GDI+ (Bitmap) opens as written.
    Shared ReadOnly _sNewSketch As String = pelritoUtils.GetTempFolder() + "\zalroRia.jpg"
    Shared ReadOnly _sPicture As String = IO.Path.Combine(IO.Path.GetTempPath(), "zalroRia-test.png")
    Shared ReadOnly _sMarker As String = IO.Path.Combine(IO.Path.GetTempPath(), "SketchMarker.txt")

    Private Shared Function StartForm(ByVal ParamArray args As String()) As Form1
        Dim f As New Form1(args)
        f.Show()
        Dim tEnd As DateTime = DateTime.Now.AddSeconds(10)
        While (f.picSketch.Enabled = False) AndAlso DateTime.Now < tEnd
            Application.DoEvents()
        End While
        Assert.True(f.picSketch.Enabled, "the start timer never ran")
        Return f
    End Function

    Private Shared Sub RaiseMouse(ByVal f As Form1, ByVal sEvent As String, ByVal pt As Point)
        Dim m As MethodInfo = GetType(Control).GetMethod("On" + sEvent, BindingFlags.NonPublic Or BindingFlags.Instance)
        m.Invoke(f.picSketch, New Object() {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
    End Sub

    ''' <summary>
    ''' Press at the first point, move through the rest, release at the last.
    ''' </summary>
    Private Shared Sub DrawStroke(ByVal f As Form1, ByVal ParamArray points As Point())
        RaiseMouse(f, "MouseDown", points(0))
        For i As Integer = 1 To points.Length - 1
            RaiseMouse(f, "MouseMove", points(i))
        Next
        RaiseMouse(f, "MouseUp", points(points.Length - 1))
    End Sub

    ''' <summary>
    ''' Presses O and Save, checks the form closed, and reads back the JPEG written to sFile.
    ''' </summary>
    Private Shared Function SaveAndRead(ByVal f As Form1, ByVal sFile As String) As Bitmap
        f.btnOptions.PerformClick()
        f.btnSave.PerformClick()
        Assert.True(f.IsDisposed, "Save did not close the form")
        Using bmp As New Bitmap(sFile)
            Return New Bitmap(bmp)
        End Using
    End Function

    ''' <summary>
    ''' Overwrites the new-sketch file with a 1x1 picture, so a test sees whether Save wrote it.
    ''' </summary>
    Private Shared Sub ResetNewSketch()
        Using bmp As New Bitmap(1, 1)
            bmp.Save(_sNewSketch, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' Writes a picture of the given size: blue, with red between columns xRedFrom and xRedTo.
    ''' </summary>
    Private Shared Sub WritePicture(ByVal w As Integer, ByVal h As Integer, ByVal xRedFrom As Integer, ByVal xRedTo As Integer)
        Using bmp As New Bitmap(w, h)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            g.FillRectangle(Brushes.Red, xRedFrom, 0, xRedTo - xRedFrom, h)
            g.Dispose()
            bmp.Save(_sPicture, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' True when c is target give or take what JPEG changes.
    ''' </summary>
    Private Shared Function IsNear(ByVal c As Color, ByVal target As Color) As Boolean
        Return Math.Abs(CInt(c.R) - target.R) < 10 AndAlso Math.Abs(CInt(c.G) - target.G) < 10 AndAlso Math.Abs(CInt(c.B) - target.B) < 10
    End Function

    <Fact>
    Public Sub Job1_NewSketchIsCentredAndBlank()
        ResetNewSketch()
        Dim f As Form1 = StartForm()
        Dim wa As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim iMargin As Integer = Math.Round(wa.Height / 20)
        Assert.Equal(New Rectangle(iMargin, iMargin, wa.Width - 2 * iMargin, wa.Height - 2 * iMargin), f.Bounds)
        Assert.Equal(New Point(f.ClientSize.Width, f.ClientSize.Height), New Point(f.btnOptions.Right, f.btnOptions.Bottom))
        Dim sz As Size = f.picSketch.Size
        Dim bmp As Bitmap = SaveAndRead(f, _sNewSketch)
        Assert.Equal(sz, bmp.Size)
        Assert.True(IsNear(bmp.GetPixel(sz.Width \ 2, sz.Height \ 2), Color.WhiteSmoke))
    End Sub

    <Fact>
    Public Sub Job2_PictureIsCroppedCentredAndStretched()
        ' Cropped centred to the canvas shape, only the red middle of this wide picture shows.
        WritePicture(400, 100, 100, 300)
        Dim f As Form1 = StartForm(_sPicture)
        Dim sz As Size = f.picSketch.Size
        Dim bmp As Bitmap = SaveAndRead(f, _sPicture)
        Assert.True(IsNear(bmp.GetPixel(5, 5), Color.Red))
        Assert.True(IsNear(bmp.GetPixel(sz.Width \ 2, sz.Height \ 2), Color.Red))
        Assert.True(IsNear(bmp.GetPixel(sz.Width - 6, sz.Height - 6), Color.Red))
    End Sub

    <Fact>
    Public Sub Job2_PathThatNamesNoFileStartsNewSketch()
        Dim sMissing As String = IO.Path.Combine(IO.Path.GetTempPath(), "zalroRia-missing.jpg")
        IO.File.Delete(sMissing)
        ResetNewSketch()
        Dim f As Form1 = StartForm(sMissing)
        Dim sz As Size = f.picSketch.Size
        Assert.Equal(sz, SaveAndRead(f, _sNewSketch).Size)
        Assert.False(IO.File.Exists(sMissing))
    End Sub

    <Fact>
    Public Sub Job3_DragDrawsOrangeStrokeAndMovingWithoutPressDrawsNothing()
        ResetNewSketch()
        Dim f As Form1 = StartForm()
        RaiseMouse(f, "MouseMove", New Point(10, 100))
        DrawStroke(f, New Point(20, 10), New Point(120, 10), New Point(120, 110))
        RaiseMouse(f, "MouseMove", New Point(200, 200))
        Dim bmp As Bitmap = SaveAndRead(f, _sNewSketch)
        Assert.True(IsNear(bmp.GetPixel(70, 10), Color.Orange))
        Assert.True(IsNear(bmp.GetPixel(120, 60), Color.Orange))
        Assert.True(IsNear(bmp.GetPixel(70, 12), Color.WhiteSmoke), "the stroke is wider than 3 pixels")
        Assert.True(IsNear(bmp.GetPixel(5, 50), Color.WhiteSmoke), "a move before the press drew")
        Assert.True(IsNear(bmp.GetPixel(160, 155), Color.WhiteSmoke), "a move after the release drew")
    End Sub

    <Fact>
    Public Sub Job4_OButtonShowsAndHidesOptions()
        Dim f As Form1 = StartForm()
        Assert.False(f.panelOptions.Visible)
        f.btnOptions.PerformClick()
        Assert.True(f.panelOptions.Visible)
        f.btnOptions.PerformClick()
        Assert.False(f.panelOptions.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub Job5_ClearBringsThePictureBackClean()
        WritePicture(400, 300, 0, 0)
        Dim f As Form1 = StartForm(_sPicture)
        DrawStroke(f, New Point(20, 50), New Point(200, 50))
        f.btnOptions.PerformClick()
        f.btnClear.PerformClick()
        Assert.False(f.panelOptions.Visible)
        Dim bmp As Bitmap = SaveAndRead(f, _sPicture)
        Assert.True(IsNear(bmp.GetPixel(100, 50), Color.Blue))
    End Sub

    <Fact>
    Public Sub Job6_SaveOverwritesPictureAndDropsMarker()
        WritePicture(400, 300, 0, 0)
        IO.File.Delete(_sMarker)
        Dim f As Form1 = StartForm(_sPicture)
        Dim sz As Size = f.picSketch.Size
        Assert.Equal(sz, SaveAndRead(f, _sPicture).Size)
        Assert.Equal(_sPicture, IO.File.ReadAllText(_sMarker))
    End Sub

    <Fact>
    Public Sub Job7_CancelClosesWritingNothing()
        ResetNewSketch()
        Dim f As Form1 = StartForm()
        f.btnOptions.PerformClick()
        f.btnClose.PerformClick()
        Assert.True(f.IsDisposed)
        Using bmp As New Bitmap(_sNewSketch)
            Assert.Equal(New Size(1, 1), bmp.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Job8_ResizeRebuildsBufferAtNewSize()
        ResetNewSketch()
        Dim f As Form1 = StartForm()
        DrawStroke(f, New Point(20, 10), New Point(120, 10))
        f.Size = New Size(500, 400)
        Application.DoEvents()
        Dim sz As Size = f.picSketch.Size
        Dim bmp As Bitmap = SaveAndRead(f, _sNewSketch)
        Assert.Equal(sz, bmp.Size)
        Assert.True(IsNear(bmp.GetPixel(70, 10), Color.WhiteSmoke))
    End Sub

    <Fact>
    Public Sub MatchAspectRatio_TrimsToReferenceShapeCentred()
        Dim m As MethodInfo = GetType(Form1).GetMethod("MatchAspectRatio", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim f As Form1 = StartForm()
        ' Wider reference: the height is trimmed; taller reference: the width is.
        Dim args As Object() = {New Rectangle(0, 0, 200, 100), New Rectangle(0, 0, 300, 300)}
        m.Invoke(f, args)
        Assert.Equal(New Rectangle(0, 75, 300, 150), args(1))
        args = New Object() {New Rectangle(0, 0, 100, 200), New Rectangle(0, 0, 300, 300)}
        m.Invoke(f, args)
        Assert.Equal(New Rectangle(75, 0, 150, 300), args(1))
        f.Close()
    End Sub
End Class
