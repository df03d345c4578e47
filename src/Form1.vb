' Lets the user sketch orange freehand strokes onto an off-screen bitmap behind a picture box and
' save the result as a JPEG. The constructor picks the target file: a fixed name in the temp
' folder, or the first command-line argument when that file exists, which switches on append mode.
' In append mode the existing image becomes the background, and saving also writes a marker file
' naming it. A timer tick defers setup to StartSketchPad. Setup, resize and clear all rebuild the
' buffer through CreateNewBitmapBuffer, which discards earlier strokes. The mouse handlers share
' _pixDown and _bDown to chain short line segments.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class Form1
    Dim _pixDown As New Point()
    Dim _bDown As Boolean = False
    Dim _sJPG As String
    Dim _bmp As Bitmap
    Dim _bAppend As Boolean = False

    Private Sub picSketch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picSketch.Click

    End Sub

    Private Sub picSketch_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' A press starts a stroke at the pressed point; MouseMove draws from there.
        _bDown = True
        _pixDown.X = e.X
        _pixDown.Y = e.Y
    End Sub

    Private Sub picSketch_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSketch.MouseMove
        If (_bDown = False) Then
            Return
        End If
        ' Each move draws only the segment from the previous point into the buffer, then copies
        ' the whole buffer straight onto the control without waiting for a Paint event.
        Dim g As Graphics = Graphics.FromImage(_bmp)
        Dim p As New Pen(Color.Orange, 3)
        g.DrawLine(p, _pixDown.X, _pixDown.Y, e.X, e.Y)
        g.Dispose()
        p.Dispose()

        g = picSketch.CreateGraphics()
        g.DrawImage(_bmp, 0, 0)
        g.Dispose()

        ' Moving the start point to the current point chains the segments into one continuous
        ' stroke.
        _pixDown.X = e.X
        _pixDown.Y = e.Y
    End Sub

    Private Sub picSketch_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picSketch.MouseUp
        _bDown = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub DropMarker(ByVal sComment As String)
        ' The marker holds the saved image's path and is written only in append mode.
        pelritoUtils.WriteCompleteFile(pelritoUtils.GetTempFolder() + "\SketchMarker.txt", sComment)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' This overwrites the target file, so in append mode the original image is replaced by the
        ' sketch.
        _bmp.Save(_sJPG, Imaging.ImageFormat.Jpeg)
        If (_bAppend) Then
            DropMarker(_sJPG)
        End If
        Me.Close()
    End Sub

    Private Sub LoadImage(ByRef bmp As Bitmap, ByVal sFile As String)
        If (pelritoUtils.isPC()) Then
            ' A bitmap needs its stream for as long as it lives, so copy it before the file closes.
            Using sr As New IO.StreamReader(sFile), bmpFile As New Bitmap(sr.BaseStream)
                bmp = New Bitmap(bmpFile)
            End Using
        Else
            bmp = New Bitmap(sFile)
        End If
    End Sub
    ''' <summary>
    ''' Shrinks myRect to the largest centered rectangle with the reference's width-to-height ratio.
    ''' Example: a reference of 800x600 gives a ratio of 1.333. For myRect 1000x600, 600*1.333=800
    ''' is less than 1000, so the width becomes 800 and X=(1000-800)/2=100. X and Y are measured
    ''' from zero, not from myRect's original position.
    ''' </summary>
    Private Sub MatchAspectRatio(ByVal myReferenceRect As Rectangle, ByRef myRect As Rectangle)
        Dim fAspectRatio As Single = myReferenceRect.Width / myReferenceRect.Height

        If myRect.Height * fAspectRatio < myRect.Width Then
            Dim iNewWidth As Integer = myRect.Height * fAspectRatio
            myRect.X = (myRect.Width - iNewWidth) / 2
            myRect.Width = iNewWidth
        Else
            Dim iNewHeight As Integer = myRect.Width / fAspectRatio
            myRect.Y = (myRect.Height - iNewHeight) / 2
            myRect.Height = iNewHeight
        End If
    End Sub
    Private Sub CreateNewBitmapBuffer()
        If (_bmp IsNot Nothing) Then
            _bmp.Dispose()
            _bmp = Nothing
        End If
        ' The new buffer takes the picture box's current size, so strokes drawn before a resize or
        ' clear are lost.
        _bmp = New Bitmap(picSketch.Width, picSketch.Height)
        Dim g As Graphics = Graphics.FromImage(_bmp)
        g.Clear(Color.WhiteSmoke)
        If (_bAppend) Then
            Dim bmp As Bitmap = Nothing
            LoadImage(bmp, _sJPG)
            Dim r1 As New Rectangle(0, 0, picSketch.Width, picSketch.Height)
            Dim r2 As New Rectangle(0, 0, bmp.Width, bmp.Height)
            ' Crops the loaded image to the pane's aspect ratio, centered, so it fills the whole
            ' pane without stretching.
            MatchAspectRatio(r1, r2)
            g.DrawImage(bmp, r1, r2, GraphicsUnit.Pixel)
            bmp.Dispose()
        End If
        g.Dispose()
    End Sub

    Private Sub StartSketchPad(ByVal sArg As String)
        ' Docking can raise Resize before the buffer exists; the Enabled guard in that handler
        ' skips it.
        picSketch.Dock = DockStyle.Fill
        If (Not pelritoUtils.isPC()) Then
            Me.WindowState = FormWindowState.Maximized
        Else
            ' On PC, we want to position the sketchpad in the center, with a margin around it,
            ' so it covers less of the screen
            Dim iMargins As Integer = Screen.PrimaryScreen.WorkingArea.Height / 10
            ' Example: working height 1000 gives iMargins = 100: 50 pixels on every side.
            Me.Left = iMargins / 2
            Me.Top = iMargins / 2
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width - iMargins
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height - iMargins
        End If
        CreateNewBitmapBuffer()
        picSketch.Enabled = True
        picSketch.Refresh()
    End Sub

    Private Sub picSketch_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picSketch.Paint
        ' Enabled becomes true only after StartSketchPad has built _bmp, so this guard keeps Paint
        ' from touching a missing buffer.
        If (picSketch.Enabled = False) Then
            Return
        End If
        e.Graphics.DrawImage(_bmp, New Rectangle(0, 0, _bmp.Width, _bmp.Height), New Rectangle(0, 0, _bmp.Width, _bmp.Height), _
        GraphicsUnit.Pixel)
    End Sub

    Private Sub picSketch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSketch.Resize
        If (picSketch.Enabled = False) Then
            Return
        End If
        CreateNewBitmapBuffer()
        picSketch.Refresh()
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        panelOptions.Visible = Not (panelOptions.Visible)
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        panelOptions.Visible = False
        CreateNewBitmapBuffer()
        picSketch.Refresh()
    End Sub

    Public Sub New(ByVal args As String())
        InitializeComponent()
        _sJPG = pelritoUtils.GetTempFolder() + "\zalroRia.jpg"
        If (args.Count > 0 AndAlso IO.File.Exists(args(0))) Then
            _sJPG = args(0)
            _bAppend = True
        End If
        ' The timer moves setup out of the constructor, so it runs from the message loop after the
        ' form exists.
        TimerStart.Enabled = True
        ' MouseDown is wired here instead of through a Handles clause.
        AddHandler picSketch.MouseDown, AddressOf picSketch_MouseDown
    End Sub

    Private Sub TimerStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStart.Tick
        TimerStart.Enabled = False
        StartSketchPad(_sJPG)
    End Sub
End Class
