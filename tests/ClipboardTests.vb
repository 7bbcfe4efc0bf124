Imports System.IO

''' <summary>剪貼簿 > 複製圖片 and 貼上圖片, through the X clipboard that xclip also reads and fills.</summary>
Partial Public Class Form1Tests

    ''' <summary>Puts a file on the clipboard with xclip, which stays behind to hand it out.</summary>
    Private Shared Sub Put(file As String, Optional type As String = "image/png")
        ' WaitForExit returns once xclip has read the file, and the given type is the only target
        ' it offers, so text/plain leaves no image/png for a paste to read.
        Diagnostics.Process.Start("xclip", "-selection clipboard -t " & type & " -i " & file).WaitForExit()
    End Sub

    <Fact>
    Public Sub CopyThenPasteRestoresThePicture()
        Open(Picture("a.png"))
        Dim copied = Form.PictureBox1.Image
        Form.複製圖片ToolStripMenuItem.PerformClick()
        ' Reads the X clipboard directly, so the test passes only if the copy left the program as
        ' a PNG that other programs can read.
        Dim info As New Diagnostics.ProcessStartInfo("xclip", "-selection clipboard -t image/png -o") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using xclip = Diagnostics.Process.Start(info), out As New Bitmap(xclip.StandardOutput.BaseStream)
            Assert.True(Same(copied, out))
        End Using

        ' A 250x150 picture is shown before pasting, so the 320x240 size asserted below can only
        ' come from the pasted picture.
        Open(Picture("b.png", 250, 150))
        Answer(Form.貼上圖片ToolStripMenuItem)
        Assert.True(Same(copied, Form.PictureBox1.Image))
        Assert.Equal(New Size(320, 240), Form.PictureBox1.Size)
    End Sub

    <Fact>
    Public Sub PasteTakesAPictureFromAnotherProgram()
        Put(Picture("b.png", 250, 150))
        Answer(Form.貼上圖片ToolStripMenuItem)
        Assert.Equal(New Size(250, 150), Form.PictureBox1.Image.Size)
        Assert.Equal(New Size(250, 150), Form.PictureBox1.Size)
    End Sub

    <Fact>
    Public Sub PasteRefusesASmallPictureAndKeepsTheZoomSize()
        Open(Picture("a.png"))
        ' A height of exactly 100 is refused, and the 100% zoom afterwards still gives 320x240, so
        ' the refused paste leaves the size that zoom scales from unchanged.
        Put(Picture("small.png", 300, 100))
        Answer(Form.貼上圖片ToolStripMenuItem, AddressOf Dismiss)
        Assert.Equal({"圖片的長度和寬度必須大於100像素"}, Messages)
        Form.ToolStripMenuItem2.PerformClick()
        Assert.Equal(New Size(320, 240), Form.PictureBox1.Size)
    End Sub

    <Fact>
    Public Sub PasteWithoutAPictureShowsTheFailure()
        Dim text = Path.Combine(Folder, "text.txt")
        File.WriteAllText(text, "no picture")
        ' Only text is offered, so the paste finds no picture and shows its failure message.
        Put(text, "text/plain")
        Answer(Form.貼上圖片ToolStripMenuItem, AddressOf Dismiss)
        Assert.Equal({"貼上圖片失敗，請確認剪貼簿中是否有圖片"}, Messages)
    End Sub
End Class
