''' <summary>
''' Runs Go on temporary folders of generated pictures and checks what it writes into each folder's
''' thumbs subfolder. The checks cover the size from fitting, trimming and padding, the format,
''' colours, JPEG quality and palette, and the handling of undecodable files, existing thumbnails
''' and orphaned ones. Each test starts from the values Defaults sets, because Go puts them back
''' after every run.
''' </summary>
Public Class ThumbnailTests
    <Fact>
    Public Sub GoMakesThumbnailsOfJpgPngAndGifThroughTheQuickLoad()
        Dim d As String = NewFolder()
        For Each _Name As String In {"a.jpg", "b.png", "c.gif"}
            Picture(Path.Combine(d, _Name), 240, 120, Color.Red)
        Next
        ' 240 x 120 fits the 120 x 120 output at half size, 120 x 60, and the default JPEG output
        ' names every thumbnail .jpg.
        Assert.Equal("3ﾌｧｲﾙ処理しました", Go(d))
        For Each _Name As String In {"a.jpg", "b.jpg", "c.jpg"}
            Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", _Name))
                Assert.Equal(New Size(120, 60), t.Size)
                Assert.True(Near(Color.Red, t.GetPixel(60, 30)))
            End Using
        Next
    End Sub

    ''' <summary>
    ''' libc readlink gives a link's target without a terminating zero, or -1 on failure, hence the
    ''' length passed to GetString and the Math.Max.
    ''' </summary>
    Private Declare Function readlink Lib "libc" (ByVal _Link As String, ByVal _Buf As Byte(), ByVal _Size As Integer) As Integer

    <Fact>
    Public Sub AFileThatCannotBeDecodedIsLeftClosedAndTheRunGoesOn()
        Dim d As String = NewFolder()
        File.WriteAllText(Path.Combine(d, "bad.jpg"), "not a picture")
        Picture(Path.Combine(d, "a.png"), 200, 100, Color.Red)
        ' The count of 2 includes the undecodable file, though only a.png gets a thumbnail.
        Assert.Equal("2ﾌｧｲﾙ処理しました", Go(d))
        Assert.True(File.Exists(Path.Combine(d, "thumbs", "a.jpg")))
        Dim _Buf(4095) As Byte
        ' Each entry in /proc/self/fd links to a file this process holds open; none may still be
        ' bad.jpg.
        For Each _Fd As String In Directory.GetFiles("/proc/self/fd")
            Dim _Len As Integer = readlink(_Fd, _Buf, _Buf.Length)
            Assert.NotEqual(Path.Combine(d, "bad.jpg"), Text.Encoding.UTF8.GetString(_Buf, 0, Math.Max(_Len, 0)))
        Next
    End Sub

    <Fact>
    Public Sub EachFolderGetsItsOwnThumbsAndASecondRunDoesNotNest()
        Dim d As String = NewFolder()
        Picture(Path.Combine(d, "a.jpg"), 400, 200, Color.Blue)
        Picture(Path.Combine(d, "sub", "b.png"), 100, 200, Color.Blue)
        ' 400 x 200 shrinks to 120 x 60 and 100 x 200 to 60 x 120, and each folder's thumbnail
        ' lands in its own thumbs.
        Assert.Equal("2ﾌｧｲﾙ処理しました", Go(d))
        ' With _CB_OvrWrt cleared, both thumbnails are made again; the count stays 2, so the
        ' thumbs folders written by the first run are not taken as sources, and
        ' GetFileSystemEntries below finds no nested folder.
        Assert.Equal("2ﾌｧｲﾙ処理しました", Go(d, Sub(f) f._CB_OvrWrt.Checked = False))
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.jpg")) : Assert.Equal(New Size(120, 60), t.Size) : End Using
        Using t As Bitmap = Thumb(Path.Combine(d, "sub", "thumbs", "b.jpg")) : Assert.Equal(New Size(60, 120), t.Size) : End Using
        Assert.Equal({"a.jpg"}, Directory.GetFileSystemEntries(Path.Combine(d, "thumbs")).Select(AddressOf Path.GetFileName))
        Assert.Equal({"b.jpg"}, Directory.GetFileSystemEntries(Path.Combine(d, "sub", "thumbs")).Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Public Sub NoOverwriteSkipsAnExistingThumbnail()
        Dim d As String = NewFolder()
        Picture(Path.Combine(d, "a.png"), 200, 100, Color.Red)
        Directory.CreateDirectory(Path.Combine(d, "thumbs"))
        File.WriteAllText(Path.Combine(d, "thumbs", "a.jpg"), "kept")
        ' With _CB_OvrWrt checked, as Defaults leaves it, an existing thumbnail is skipped, even
        ' one that isn't a picture.
        Assert.Equal("0ﾌｧｲﾙ処理しました", Go(d))
        Assert.Equal("kept", File.ReadAllText(Path.Combine(d, "thumbs", "a.jpg")))
    End Sub

    <Fact>
    Public Sub DeleteRemovesThumbnailsWhoseSourceIsGoneInEachFolder()
        Dim d As String = NewFolder()
        Picture(Path.Combine(d, "a.png"), 200, 100, Color.Red)
        Picture(Path.Combine(d, "sub", "b.png"), 200, 100, Color.Red)
        Assert.Equal("2ﾌｧｲﾙ処理しました", Go(d))
        File.WriteAllText(Path.Combine(d, "thumbs", "gone.jpg"), "")
        File.WriteAllText(Path.Combine(d, "sub", "thumbs", "gone.png"), "")
        ' With _CB_Del cleared, the orphans stay; the count is 0 because the existing thumbnails
        ' are kept.
        Assert.Equal("0ﾌｧｲﾙ処理しました", Go(d, Sub(f) f._CB_Del.Checked = False))
        Assert.True(File.Exists(Path.Combine(d, "thumbs", "gone.jpg")))
        ' The default run deletes both orphans, in the top folder and in sub, including the .png
        ' one although the output is JPEG, and adds a deletion count to the status.
        Assert.Equal("0ﾌｧｲﾙ処理しました､2ﾌｧｲﾙ削除しました", Go(d))
        Assert.False(File.Exists(Path.Combine(d, "thumbs", "gone.jpg")) OrElse File.Exists(Path.Combine(d, "sub", "thumbs", "gone.png")))
        Assert.True(File.Exists(Path.Combine(d, "thumbs", "a.jpg")) AndAlso File.Exists(Path.Combine(d, "sub", "thumbs", "b.jpg")))
    End Sub

    <Fact>
    Public Sub TrimmingCutsTheWindowInPixelsOrInPercent()
        Dim d As String = NewFolder()
        ' Red on the left half (x below 100), blue on the right.
        Picture(Path.Combine(d, "a.png"), 200, 100, Color.Red, Color.Blue)
        Go(d, Sub(f)
                  f._CB_Trim.Checked = True : f._RB_Pixel.Checked = True : f._RB_PNG.Checked = True
                  f._T_WndW.Text = "50" : f._T_WndH.Text = "40" : f._T_WndX.Text = "140" : f._T_WndY.Text = "10"
              End Sub)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            ' In pixels the window runs from x 140 to 190 and y 10 to 50, wholly in the blue half;
            ' 50 x 40 is below the output size, so _CB_NoGrow keeps it.
            Assert.Equal(New Size(50, 40), t.Size)
            Assert.True(Near(Color.Blue, t.GetPixel(1, 1)) AndAlso Near(Color.Blue, t.GetPixel(48, 38)))
        End Using
        ' Defaults turned _RB_Pct back on, so these values are percentages of 200 x 100: x 80,
        ' width 50, height 50. That window crosses the edge at x 100, giving red on the left and
        ' blue on the right.
        Go(d, Sub(f)
                  f._CB_OvrWrt.Checked = False : f._CB_Trim.Checked = True : f._RB_PNG.Checked = True
                  f._T_WndW.Text = "25" : f._T_WndH.Text = "50" : f._T_WndX.Text = "40" : f._T_WndY.Text = "0"
              End Sub)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            Assert.Equal(New Size(50, 50), t.Size)
            Assert.True(Near(Color.Red, t.GetPixel(1, 1)) AndAlso Near(Color.Blue, t.GetPixel(48, 48)))
        End Using
    End Sub

    <Fact>
    Public Sub PaddingFillsWithTheBackgroundColourCentredOrNotOrTransparentForPng()
        Dim d As String = NewFolder()
        Picture(Path.Combine(d, "a.png"), 200, 100, Color.Red)
        ' Every run here clears _CB_OvrWrt so that the same a.png thumbnail is written again.
        Dim _Pad As Action(Of Form1) = Sub(f)
                                           f._CB_OvrWrt.Checked = False : f._RB_PNG.Checked = True
                                           f._CB_Space.Checked = True : f._B_BackCol.BackColor = Color.Lime
                                       End Sub
        Go(d, _Pad)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            ' Padded to the full 120 x 120, the 120 x 60 picture sits centred in rows 30 to 90,
            ' with lime above and below.
            Assert.Equal(New Size(120, 120), t.Size)
            Assert.True(Near(Color.Lime, t.GetPixel(60, 5)) AndAlso Near(Color.Red, t.GetPixel(60, 60)) AndAlso Near(Color.Lime, t.GetPixel(60, 115)))
        End Using
        Go(d, Sub(f)
                      _Pad(f)
                      f._CB_Dist.Checked = False
                  End Sub)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            ' With _CB_Dist cleared, the picture sits at the top, in rows 0 to 60, with the
            ' padding below.
            Assert.True(Near(Color.Red, t.GetPixel(60, 5)) AndAlso Near(Color.Lime, t.GetPixel(60, 100)))
        End Using
        Go(d, Sub(f)
                      _Pad(f)
                      f._CB_BackTrans.Checked = True
                  End Sub)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            ' _CB_BackTrans makes the PNG padding fully transparent instead of lime.
            Assert.Equal(0, t.GetPixel(60, 5).A)
            Assert.True(Near(Color.Red, t.GetPixel(60, 60)))
        End Using
    End Sub

    ' 拡大しない keeps an image smaller than the output in both sides; otherwise the image is
    ' fitted by its aspect ratio: to the width, to the height, or to both.
    <Theory>
    <InlineData(50, 30, True, 50, 30)>
    <InlineData(50, 300, True, 20, 120)>
    <InlineData(50, 30, False, 120, 72)>
    <InlineData(30, 30, False, 120, 120)>
    Public Sub FittingKeepsOrScalesByTheAspectRatio(ByVal w As Integer, ByVal h As Integer, ByVal noGrow As Boolean, ByVal tw As Integer, ByVal th As Integer)
        ' Worked: 50 x 300 with _CB_NoGrow shrinks by 120 / 300 = 0.4 to 20 x 120; 50 x 30 grown
        ' by 120 / 50 = 2.4 gives 120 x 72.
        Dim d As String = NewFolder()
        Picture(Path.Combine(d, "a.bmp"), w, h, Color.Red)
        Go(d, Sub(f) f._CB_NoGrow.Checked = noGrow)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.jpg")) : Assert.Equal(New Size(tw, th), t.Size) : End Using
    End Sub

    <Fact>
    Public Sub With256ColoursPngAndBmpAreWrittenWithAPaletteThroughTemp()
        Dim d As String = NewFolder()
        Picture(Path.Combine(d, "a.jpg"), 200, 100, Color.Red, Color.Blue)
        Go(d, Sub(f)
                      f._RB_PNG.Checked = True
                      f._CB_256.Checked = True
                  End Sub)
        ' No overwrite change is needed, because the BMP run writes a.bmp, a new name beside
        ' a.png.
        Go(d, Sub(f)
                      f._RB_BMP.Checked = True
                      f._CB_256.Checked = True
                  End Sub)
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.png"))
            Assert.Equal(Imaging.PixelFormat.Format8bppIndexed, t.PixelFormat)
            ' The 120 x 60 thumbnail keeps red left of x 60 and blue right of it through the
            ' palette.
            Assert.True(Near(Color.Red, t.GetPixel(10, 30)) AndAlso Near(Color.Blue, t.GetPixel(110, 30)))
        End Using
        ' libgdiplus can't read back the 8-bit BMP that it writes: its header tells the depth.
        Assert.Equal(8, File.ReadAllBytes(Path.Combine(d, "thumbs", "a.bmp"))(28))
        ' The intermediate files in Temp beside the program are gone after both runs.
        Assert.Empty(Directory.GetFiles(Path.Combine(Application.StartupPath, "Temp")))
    End Sub

    <Fact>
    Public Sub JpegQualityDecidesTheCompression()
        Dim d As String = NewFolder()
        ' A fixed seed makes the file sizes repeatable, and noise compresses poorly, so the
        ' quality shows in the size; 120 x 120 already matches the output.
        Dim _Rnd As New Random(1)
        Using _Bmp As New Bitmap(120, 120)
            For y As Integer = 0 To 119
                For x As Integer = 0 To 119
                    _Bmp.SetPixel(x, y, Color.FromArgb(_Rnd.Next(256), _Rnd.Next(256), _Rnd.Next(256)))
                Next
            Next
            _Bmp.Save(Path.Combine(d, "a.png"), Imaging.ImageFormat.Png)
        End Using
        Go(d, Sub(f) f._T_WrtQty.Text = "10")
        Dim _Low As Long = New FileInfo(Path.Combine(d, "thumbs", "a.jpg")).Length
        Go(d, Sub(f)
                      f._CB_OvrWrt.Checked = False
                      f._T_WrtQty.Text = "95"
                  End Sub)
        Assert.True(New FileInfo(Path.Combine(d, "thumbs", "a.jpg")).Length > _Low * 2)
    End Sub

    <Fact>
    Public Sub AWmfBecomesAThumbnailAtTheFittedSize()
        Dim d As String = NewFolder()
        ' A placeable WMF, 100 x 50 units at 96 a inch, holding one rectangle.
        Dim _Words As Short() = {&HCDD7S, &H9AC6S, 0, 0, 0, 100, 50, 96, 0, 0, 0,
                                 1, 9, &H300S, 27, 0, 0, 7, 0, 0,
                                 5, 0, &H20BS, 0, 0, 5, 0, &H20CS, 50, 100,
                                 7, 0, &H41BS, 40, 90, 10, 10, 3, 0, 0}
        ' Word 10 of the placeable header is its checksum, the XOR of the ten words before it.
        For i As Integer = 0 To 9
            _Words(10) = _Words(10) Xor _Words(i)
        Next
        Dim _Bytes As New List(Of Byte)
        For Each _W As Short In _Words
            _Bytes.AddRange(BitConverter.GetBytes(_W))
        Next
        File.WriteAllBytes(Path.Combine(d, "a.wmf"), _Bytes.ToArray)
        ' With _CB_NoGrow cleared, the 100 x 50 picture grows by 1.2 to 120 x 60.
        Assert.Equal("1ﾌｧｲﾙ処理しました", Go(d, Sub(f) f._CB_NoGrow.Checked = False))
        Using t As Bitmap = Thumb(Path.Combine(d, "thumbs", "a.jpg")) : Assert.Equal(New Size(120, 60), t.Size) : End Using
    End Sub
End Class
