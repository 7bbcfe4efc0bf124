Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports 線稿抽取軟體測試版

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real Form1 through its menu items, as a user would. A Windows Forms Timer started
''' before each click answers the modal dialogs that the click opens.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ' One new folder a run, left in place: Mono's file dialog opens in the last folder used and
    ' fails when it is gone.
    Private Shared ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Friend ReadOnly Form As New Form1()

    Public Sub New()
        Messages.Clear()
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
    End Sub

    ''' <summary>
    ''' Clicks the item while a Timer hands each modal form that opens to the next reply. A form
    ''' beyond the replies is closed, so an unexpected message fails the test instead of hanging it.
    ''' </summary>
    Friend Shared Sub Answer(item As ToolStripMenuItem, ParamArray replies() As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        Dim n = 0, last As Form = Nothing
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot last)
                               If d Is Nothing Then Return
                               last = d
                               n += 1
                               If n <= replies.Length Then replies(n - 1)(d) Else d.Close()
                           End Sub
        t.Start()
        item.PerformClick()
        t.Stop()
        Assert.Equal(replies.Length, n)
    End Sub

    ''' <summary>Fills the file dialog's name box with file and accepts it.</summary>
    Friend Shared Function Choose(file As String) As Action(Of Form)
        Return Sub(d)
                   d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   d.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>The texts of the message boxes that Dismiss closed.</summary>
    Friend Shared ReadOnly Messages As New List(Of String)

    ''' <summary>Closes a message box, keeping its text (Mono's message box holds it in msgbox_text).</summary>
    Friend Shared Sub Dismiss(d As Form)
        Messages.Add(CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)))
        d.Close()
    End Sub

    ''' <summary>Writes a white picture with a black 80x80 square at (120, 80).</summary>
    Friend Function Picture(name As String, Optional w As Integer = 320, Optional h As Integer = 240) As String
        Dim file = Path.Combine(Folder, name)
        Using b As New Bitmap(w, h), g = Graphics.FromImage(b)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 120, 80, 80, 80)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Friend Shared Function Same(a As Image, b As Image) As Boolean
        Dim x As New Bitmap(a), y As New Bitmap(b)
        If x.Size <> y.Size Then Return False
        For i = 0 To x.Width - 1
            For j = 0 To x.Height - 1
                If x.GetPixel(i, j) <> y.GetPixel(i, j) Then Return False
            Next
        Next
        Return True
    End Function

    Friend Sub Open(file As String)
        Answer(Form.輸入圖片ToolStripMenuItem, Choose(file))
    End Sub

    Private Function Gray(x As Integer, y As Integer) As Integer
        Return CType(Form.PictureBox1.Image, Bitmap).GetPixel(x, y).R
    End Function

    <Fact>
    Public Sub StartShowsTheBlankPicture()
        Assert.True(Same(線稿抽取軟體測試版.My.Resources.白紙, Form.PictureBox1.Image))
        Assert.Equal(Color.White.ToArgb(), CType(Form.PictureBox1.Image, Bitmap).GetPixel(10, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub OpenShowsThePictureAtFullSizeAndRefusesSmallOnes()
        Open(Picture("a.png", 300, 200))
        Assert.Equal(New Size(300, 200), Form.PictureBox1.Image.Size)
        Assert.Equal(New Size(300, 200), Form.PictureBox1.Size)
        Dim shown = Form.PictureBox1.Image

        Answer(Form.輸入圖片ToolStripMenuItem, Choose(Picture("small.png", 300, 100)), AddressOf Dismiss)
        Assert.Equal({"圖片的長度和寬度必須大於100像素"}, Messages)
        Assert.Same(shown, Form.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub SaveWritesTheShownPicture()
        Open(Picture("a.png"))
        Dim file = Path.Combine(Folder, "out.png")
        Answer(Form.輸出圖片ToolStripMenuItem, Choose(file))
        Using saved As New Bitmap(file)
            Assert.True(Same(Form.PictureBox1.Image, saved))
        End Using
        ' The file name's extension picks the format, whatever the picture was opened from.
        For Each kind In {("jpg", Imaging.ImageFormat.Jpeg), ("bmp", Imaging.ImageFormat.Bmp), ("gif", Imaging.ImageFormat.Gif)}
            file = Path.Combine(Folder, "out." & kind.Item1)
            Answer(Form.輸出圖片ToolStripMenuItem, Choose(file))
            Using saved As New Bitmap(file)
                Assert.Equal(kind.Item2, saved.RawFormat)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ZoomScalesTheOpenedSize()
        Open(Picture("a.png"))
        Form.ToolStripMenuItem3.PerformClick()
        Assert.Equal(New Size(160, 120), Form.PictureBox1.Size)
        Form.ToolStripMenuItem4.PerformClick()
        Assert.Equal(New Size(80, 60), Form.PictureBox1.Size)
        Form.ToolStripMenuItem5.PerformClick()
        Assert.Equal(New Size(40, 30), Form.PictureBox1.Size)
        Form.ToolStripMenuItem2.PerformClick()
        Assert.Equal(New Size(320, 240), Form.PictureBox1.Size)
    End Sub

    <Fact>
    Public Sub ExtractDrawsTheOutlineAndStartsAgainFromTheOpenedPicture()
        Open(Picture("a.png"))
        Answer(Form.抽取線稿ToolStripMenuItem)
        Assert.Equal(255, Gray(20, 20))
        Assert.Equal(255, Gray(160, 120))
        Assert.Equal(177, Gray(120, 120))
        Assert.True(Gray(121, 120) < 50)
        Assert.Equal(255, Gray(123, 120))
        Dim first = Form.PictureBox1.Image

        Answer(Form.抽取線稿ToolStripMenuItem)
        Assert.True(Same(first, Form.PictureBox1.Image))
    End Sub

    <Fact>
    Public Sub LineWidthWidensAndDarkenDeepensTheOutline()
        Open(Picture("a.png"))
        Form.TrackBar2.Value = 3
        Answer(Form.抽取線稿ToolStripMenuItem)
        Assert.Equal(0, Gray(123, 120))
        Assert.Equal(255, Gray(124, 120))

        Form.TrackBar2.Value = 1
        Form.TrackBar4.Value = 50
        Answer(Form.抽取線稿ToolStripMenuItem)
        Assert.Equal(0, Gray(120, 120))
        Assert.Equal(255, Gray(123, 120))
    End Sub
End Class
