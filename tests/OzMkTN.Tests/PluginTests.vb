''' <summary>
''' Checks that a PPM file, which the test expects a plug-in to read, becomes a thumbnail, and that
''' a file with the same bytes but an extension no plug-in lists is skipped, so the choice goes by
''' extension, not by content.
''' </summary>
Public Class PluginTests
    <Fact>
    Public Sub PpmBecomesAThumbnailThroughThePlugInAndAnUnlistedExtensionIsLeftAlone()
        Dim d As String = NewFolder()
        ' 4 x 2 pixels: the top row red, red, blue, blue; the bottom row green.
        Dim _Ppm As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("P6" & vbLf & "# by hand" & vbLf & "4 2" & vbLf & "255" & vbLf))
        _Ppm.AddRange({255, 0, 0, 255, 0, 0, 0, 0, 255, 0, 0, 255, 0, 255, 0, 0, 255, 0, 0, 255, 0, 0, 255, 0})
        File.WriteAllBytes(Path.Combine(d, "a.ppm"), _Ppm.ToArray)
        File.WriteAllBytes(Path.Combine(d, "b.xyz"), _Ppm.ToArray)
        ' With _CB_NoGrow cleared, the 4 x 2 picture may grow: 120 / 4 = 30, so it becomes 120 x
        ' 60.
        Assert.Equal("1ﾌｧｲﾙ処理しました", Go(d, Sub(f)
                                                      f._CB_NoGrow.Checked = False
                                                      f._RB_PNG.Checked = True
                                                  End Sub))
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            Assert.Equal(New Size(120, 60), t.Size)
            Assert.True(Near(Color.Red, t.GetPixel(5, 5)) AndAlso Near(Color.Blue, t.GetPixel(115, 5)) AndAlso Near(Color.Lime, t.GetPixel(60, 55)))
        End Using
        Assert.Equal({"a.png"}, Directory.GetFiles(Path.Combine(d, "thumbs")).Select(AddressOf Path.GetFileName))
    End Sub
End Class
