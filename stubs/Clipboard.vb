' Stand-in for the clipboard's image members, built where the program isn't built on Windows:
' under Mono, Clipboard.SetImage keeps no picture and GetImage returns Nothing. This hands the
' picture on to Debian's xclip as PNG on the X clipboard, so other programs can paste it too.

Namespace My

    Partial Friend Class MyComputer

        ''' <summary>Shadows the library's clipboard with the xclip stand-in.</summary>
        Public Shadows ReadOnly Property Clipboard As XClipboard
            Get
                Return New XClipboard()
            End Get
        End Property
    End Class

    ''' <summary>The X clipboard through xclip: only the members that Form1 calls.</summary>
    Friend Class XClipboard

        Private Shared Function Xclip(direction As String) As Diagnostics.Process
            Dim info As New Diagnostics.ProcessStartInfo("xclip", "-selection clipboard -t image/png " & direction)
            info.UseShellExecute = False
            info.RedirectStandardInput = direction = "-i"
            info.RedirectStandardOutput = direction = "-o"
            Return Diagnostics.Process.Start(info)
        End Function

        ''' <summary>Puts the picture on the clipboard as PNG; xclip stays behind to hand it out.</summary>
        Public Sub SetImage(image As Image)
            Using p = Xclip("-i")
                image.Save(p.StandardInput.BaseStream, Imaging.ImageFormat.Png)
                p.StandardInput.Close()
                p.WaitForExit()
            End Using
        End Sub

        ''' <summary>The PNG picture on the clipboard, or Nothing when it holds none.</summary>
        Public Function GetImage() As Image
            Dim data As New IO.MemoryStream()
            Using p = Xclip("-o")
                p.StandardOutput.BaseStream.CopyTo(data)
                p.WaitForExit()
            End Using
            Try
                Return Image.FromStream(data)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
