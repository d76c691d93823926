' Builds thumbnail images for the supported pictures under a chosen folder tree and keeps the
' user's settings in a text file next to the program. Main sets the window title, the optional
' OzSPI.OzSpi loader and a Temp folder, then runs Form1. _Wk handles the top level of _CurFold and
' then, through _GetSubfolders, each subfolder not named thumbs; every file goes to _MkTN. _MkTN
' loads the picture, may crop it, fits it into the output box and writes it to a thumbs subfolder
' in the chosen format, using _Save256 for 256-color BMP or PNG. All routines share module-level
' state: the Form1 instance whose controls hold every option, the two counters, and the
' file-mapping handles and buffer reused for each load.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Module Module1
    ''' <summary>
    ''' The single Form1 instance. Every routine reads its options from these controls and writes
    ''' status text to them.
    ''' </summary>
    Dim _Form1 As New Form1
    Private _LocX As Integer, _LocY As Integer
    Dim _SchPath(0) As String
    ''' <summary>
    ''' Name given to each file mapping. The process id keeps two running copies apart, and each
    ''' mapping is closed before the next one is made under the same name.
    ''' </summary>
    Dim _ShareName As String = "CrtImage" & System.Diagnostics.Process.GetCurrentProcess.Id.ToString
    ''' <summary>
    ''' Handles and size for the memory-mapped quick load, plus counters of thumbnails attempted and
    ''' thumbnails deleted. _Wk resets both counters at the start of each run.
    ''' </summary>
    Dim _hFileMap As Integer, _hFile As Integer, _FileSize As Integer, _OpeCnt As Integer, _DelCnt As Integer
    ''' <summary>
    ''' _SPIExtList holds the extensions reported by the OzSpi object. _StrUp is the startup folder
    ''' used for Temp and the settings file.
    ''' </summary>
    Dim _SPIExtList() As String, _Flt As String, _StrUp As String
    ''' <summary>
    ''' _Strm and _Buf back the last bitmap decoded from memory, because GDI+ needs the stream to
    ''' stay open while that bitmap is in use.
    ''' </summary>
    Dim _ExifValid As Boolean, _Strm As System.IO.MemoryStream
    Public _CurFold As String
    ''' <summary>
    ''' Extensions decoded directly by GDI+. _MkTN compares them with the lower-cased file
    ''' extension, so entries must stay lower case and keep the leading dot.
    ''' </summary>
    Dim _ExtList() As String = {".jpg", ".jpeg", ".bmp", ".png", ".ico", ".wmf", ".gif"}
    Dim _hMap As IntPtr, _Buf() As Byte, _BMP As System.Drawing.Bitmap
    Dim _ExifPI() As System.Drawing.Imaging.PropertyItem
    ''' <summary>
    ''' _SpiEnb is True only when the OzSpi object was built without error. It guards every use of
    ''' _SPI and _SPIExtList.
    ''' </summary>
    Dim _SPI As OzSPI.OzSpi, _SpiEnb As Boolean

    Public Declare Function CreateFileMapping Lib "kernel32" Alias "CreateFileMappingA" (ByVal hFile As Integer, ByVal FileMapingAttributes As Integer, ByVal Protect As Integer, ByVal MaximumSizeHight As Integer, ByVal MaximumSizeLow As Integer, ByVal _Name As String) As Integer
    Public Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As Integer, ByVal DesiredAccess As Integer, ByVal FileOffsetHigh As Integer, ByVal FileOffsetLow As Integer, ByVal NumberOfBytesToMap As Integer) As IntPtr
    Public Declare Function UnmapViewOfFile Lib "kernel32" (ByVal BaseAddress As IntPtr) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Public Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal FileName As String, ByVal desiredAccess As Integer, ByVal ShareMode As Integer, ByVal SecurityAtributes As Integer, ByVal CreateDisposition As Integer, ByVal FlagsAndAttributes As Integer, ByVal TemplateFile As Integer) As Integer
    ''' <summary>
    ''' Win32 values passed to CreateFile, CreateFileMapping and MapViewOfFile to get a read-only
    ''' view of an existing file.
    ''' </summary>
    Private Const OPEN_EXISTING As Integer = 3, PAGE_READONLY As Integer = 2, FILE_MAP_READ As Integer = 4, GENERIC_READ As Integer = &H80000000

    <STAThread()>
    Public Sub Main()
        Try
            Dim _VerStrings As String = "BelvaraMakeThumbnail Ver " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            _VerStrings = _VerStrings.Substring(0, _VerStrings.Length - 2)
            _Form1.Text = _VerStrings
            _StrUp = Application.StartupPath
            Try
                ' If building the OzSpi object throws, the program still runs and handles only the
                ' extensions in _ExtList.
                _SPI = New OzSPI.OzSpi(Path.DirectorySeparatorChar & "spi")
                _SPIExtList = _SPI.CorrespondingType
                _SpiEnb = True
            Catch ex As Exception
                _SpiEnb = False
            End Try
            ' _Save256 writes its intermediate GIF into this Temp folder, so the folder must exist
            ' before any 256-color save.
            If Directory.Exists(Path.Combine(_StrUp, "Temp")) = False Then Directory.CreateDirectory(Path.Combine(_StrUp, "Temp"))
            Application.Run(_Form1)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Public Sub _Wk()
        Try
            _Form1._StsMsg.Text = "開始" : _Form1._Sts.Refresh()
            ' Counters are reset here so the closing message reports only this run.
            _OpeCnt = 0 : _DelCnt = 0
            ' The top-level files of _CurFold come first. Subfolders are handled afterwards by
            ' _GetSubfolders.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(_CurFold)
                _MkTN(foundFile)
            Next

            If _Form1._CB_Del.Checked = True Then
                If Directory.Exists(Path.Combine(_CurFold, "thumbs")) = True Then
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(Path.Combine(_CurFold, "thumbs"))
                        ' Looks in the source folder for any file with the thumbnail's base name
                        ' and any extension. For example, thumbs\a.jpg survives while a.png or
                        ' a.jpg exists. With no match, the thumbnail is an orphan and is deleted.
                        Dim FList As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(_CurFold, FileIO.SearchOption.SearchTopLevelOnly, System.IO.Path.GetFileNameWithoutExtension(foundFile) & ".*")
                        If FList.Count = 0 Then
                            _DelCnt = _DelCnt + 1
                            System.IO.File.Delete(foundFile)
                            _Form1._StsMsg.Text = foundFile & "を削除します" : _Form1._Sts.Refresh()
                        End If
                    Next
                End If
            End If

            _GetSubfolders(_CurFold)
            ' When something was deleted, the message gives both counts and returns early.
            ' Otherwise only the processed count is shown.
            If _DelCnt > 0 Then _Form1._StsMsg.Text = _OpeCnt.ToString & "ﾌｧｲﾙ処理しました､" & _DelCnt.ToString & "ﾌｧｲﾙ削除しました" : Exit Sub
            _Form1._StsMsg.Text = _OpeCnt.ToString & "ﾌｧｲﾙ処理しました"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks every subfolder below _SrcFolder depth first and does for each what _Wk does for the
    ''' root: it makes thumbnails, then deletes orphans from that folder's thumbs folder if _CB_Del
    ''' is checked.
    ''' </summary>
    Public Sub _GetSubfolders(ByVal _SrcFolder As String)
        Try
            ' A thumbs folder is never entered, so generated thumbnails are not themselves turned
            ' into thumbnails. The match ignores case.
            If _SrcFolder.ToLower.EndsWith(Path.DirectorySeparatorChar & "thumbs") Then Exit Sub
            For Each foundFolder As String In My.Computer.FileSystem.GetDirectories(_SrcFolder)
                If foundFolder.ToLower.EndsWith(Path.DirectorySeparatorChar & "thumbs") = False Then
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(foundFolder)
                        _MkTN(foundFile)
                    Next
                    If _Form1._CB_Del.Checked = True Then
                        If Directory.Exists(Path.Combine(foundFolder, "thumbs")) = True Then
                            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Path.Combine(foundFolder, "thumbs"))
                                Dim FList As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(foundFolder, FileIO.SearchOption.SearchTopLevelOnly, System.IO.Path.GetFileNameWithoutExtension(foundFile) & ".*")
                                If FList.Count = 0 Then
                                    _DelCnt = _DelCnt + 1
                                    System.IO.File.Delete(foundFile)
                                    _Form1._StsMsg.Text = foundFile & "を削除します" : _Form1._Sts.Refresh()
                                End If
                            Next
                        End If
                    End If
                    ' Recursion starts only after this folder's own files are done. An exception
                    ' ends this call's loop, so the remaining siblings at this level are skipped.
                    Call _GetSubfolders(foundFolder)
                End If
            Next
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes one thumbnail at &lt;folder&gt;\thumbs\&lt;name&gt;&lt;format&gt; from _SrcFile,
    ''' reading every option from the form. A load or save failure only shows on the status line, so
    ''' the caller's walk goes on.
    ''' </summary>
    Public Sub _MkTN(ByVal _SrcFile As String)
        Try
            Dim _OutH As Integer, _OutW As Integer, _H As Integer, _W As Integer
            Dim _NewHT As Integer, _NewWT As Integer, _Ext As String, _fn As String, _WndW As Integer, _WndH As Integer, _WndX As Integer, _WndY As Integer
            Dim _OutFmt As String, _pItem As PropertyItem, _PLeft As Integer, _PTop As Integer, _ImageW As Integer, _ImageH As Integer
            ' Skips empty names, missing files, files already inside a thumbs folder and
            ' zero-length files. The zero-length check also keeps the buffer size below from going
            ' negative.
            If _SrcFile = "" Then Exit Sub
            If System.IO.File.Exists(_SrcFile) = False Then Exit Sub
            If Path.GetDirectoryName(_SrcFile).ToLower.EndsWith(Path.DirectorySeparatorChar & "thumbs") Then Exit Sub
            If FileLen(_SrcFile) = 0 Then Exit Sub
            ' Lets the form handle pending messages between files so that status updates appear.
            Application.DoEvents()
            _Ext = Path.GetExtension(_SrcFile).ToLower
            ' The output extension comes from whichever format radio button is checked. With none
            ' checked, nothing is made.
            If _Form1._RB_Jpg.Checked = True Then
                _OutFmt = ".jpg"
            ElseIf _Form1._RB_BMP.Checked = True Then
                _OutFmt = ".bmp"
            ElseIf _Form1._RB_Gif.Checked = True Then
                _OutFmt = ".gif"
            ElseIf _Form1._RB_PNG.Checked = True Then
                _OutFmt = ".png"
            Else
                Exit Sub
            End If
            If Array.IndexOf(_ExtList, _Ext) > -1 OrElse (_SpiEnb = True AndAlso Array.IndexOf(_SPIExtList, _Ext) > -1) Then
                _fn = Path.Combine(Path.GetDirectoryName(_SrcFile), "thumbs", Path.GetFileNameWithoutExtension(_SrcFile) & _OutFmt)
                ' When _CB_OvrWrt is checked, an existing thumbnail is left untouched. When
                ' unchecked, the thumbnail is rebuilt and replaced.
                If _Form1._CB_OvrWrt.Checked = True AndAlso System.IO.File.Exists(_fn) = True Then
                    _Form1._StsMsg.Text = _SrcFile & "をｽｷｯﾌﾟ" : _Form1._Sts.Refresh()
                Else
                    ' _OpeCnt counts attempts, so a file that fails later is still counted as
                    ' processed.
                    _Form1._StsMsg.Text = _SrcFile & " -> " & Path.GetFileName(_fn) : _Form1._Sts.Refresh() : _OpeCnt = _OpeCnt + 1
                    If Directory.Exists(Path.Combine(Path.GetDirectoryName(_SrcFile), "thumbs")) = False Then Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(_SrcFile), "thumbs"))
                    Try
                        If Array.IndexOf(_ExtList, _Ext) > -1 Then
                            ' クイックロード(できるかどうか不明)
                            _FileSize = FileLen(_SrcFile)
                            ' Reads the whole file through a read-only memory mapping into _Buf
                            ' and decodes it from a MemoryStream. If the file or mapping handle
                            ' cannot be made, it falls back to Bitmap.FromFile.
                            _hFile = CreateFile(_SrcFile, GENERIC_READ, 0, 0, OPEN_EXISTING, 0, 0)
                            If _hFile > 0 Then
                                _hFileMap = CreateFileMapping(_hFile, 0, PAGE_READONLY, 0, 0, _ShareName)
                                ' The file handle can be closed here because the mapping object
                                ' keeps its own reference to the file.
                                CloseHandle(_hFile)
                                If _hFileMap > 0 Then
                                    ' The view covers _FileSize bytes and _Buf is sized to match,
                                    ' so Marshal.Copy takes the whole file.
                                    _hMap = MapViewOfFile(_hFileMap, FILE_MAP_READ, 0, 0, _FileSize)
                                    ReDim _Buf(_FileSize - 1)
                                    Marshal.Copy(_hMap, _Buf, 0, _FileSize)
                                    UnmapViewOfFile(_hMap)
                                    CloseHandle(_hFileMap)
                                    _Strm = New System.IO.MemoryStream(_Buf)
                                    ' _ToBitmap turns a .wmf Metafile into a raster Bitmap so that
                                    ' SetResolution and the drawing below work on pixels.
                                    _BMP = _ToBitmap(Bitmap.FromStream(_Strm))
                                Else
                                    _BMP = _ToBitmap(Bitmap.FromFile(_SrcFile))
                                End If
                            Else
                                _BMP = _ToBitmap(Bitmap.FromFile(_SrcFile))
                            End If
                        ElseIf _SpiEnb = True AndAlso Array.IndexOf(_SPIExtList, _Ext) > -1 Then
                            _BMP = _SPI.GetPicture(_SrcFile)
                        End If
                        ' Setting 96 dpi makes the DrawImage call below, which takes no target
                        ' size, draw one source pixel per target pixel.
                        _BMP.SetResolution(96, 96)

                        ' トリミング
                        If _Form1._CB_Trim.Checked = True Then
                            Dim _tBMP As System.Drawing.Bitmap
                            ' In pixel mode the four boxes are used as given. In percent mode each
                            ' box is scaled by the image size. For example, an 800-pixel-wide
                            ' image with TrimW 50 and TrimX 25 gives a 400-pixel window starting
                            ' at x 200.
                            If _Form1._RB_Pixel.Checked = True Then
                                _WndW = _Form1._T_WndW.Text : _WndH = _Form1._T_WndH.Text : _WndX = _Form1._T_WndX.Text : _WndY = _Form1._T_WndY.Text
                            Else
                                _WndW = _BMP.Width * CInt(_Form1._T_WndW.Text) / 100 : _WndH = _BMP.Height * CInt(_Form1._T_WndH.Text) / 100
                                _WndX = _BMP.Width * CInt(_Form1._T_WndX.Text) / 100 : _WndY = _BMP.Height * CInt(_Form1._T_WndY.Text) / 100
                            End If
                            ' The crop rectangle starts at (_WndX, _WndY) in the source and is
                            ' copied into a new bitmap of exactly _WndW by _WndH, which then
                            ' replaces _BMP.
                            _tBMP = New System.Drawing.Bitmap(_WndW, _WndH)
                            Using _G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(_tBMP)
                                _G.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                                _G.DrawImage(_BMP, 0, 0, New RectangleF(_WndX, _WndY, _WndW, _WndH), GraphicsUnit.Pixel)
                            End Using
                            _BMP.Dispose() : _BMP = _tBMP
                        End If

                        ' _W and _H are the canvas size and _NewWT and _NewHT the drawn picture
                        ' size. The three branches below choose them.
                        _ImageW = _BMP.Width : _ImageH = _BMP.Height : _OutW = _Form1._T_OutW.Text : _OutH = _Form1._T_OutH.Text
                        ' With _CB_NoGrow checked and the image smaller than the box in both width
                        ' and height, the image keeps its own size.
                        If _Form1._CB_NoGrow.Checked = True AndAlso (_ImageW < _OutW AndAlso _ImageH < _OutH) Then
                            _W = _ImageW : _H = _ImageH
                            _NewWT = _W : _NewHT = _H
                        ElseIf _Form1._CB_Space.Checked = True Then
                            ' With _CB_Space the canvas is always the full output box and the
                            ' picture is fitted inside it at its own aspect ratio. For example,
                            ' 800x600 into 160x160 draws 160x120, leaving 40 spare rows.
                            _W = _OutW : _H = _OutH
                            If _ImageH / _ImageW = _OutH / _OutW Then
                                _NewWT = _OutW : _NewHT = _OutH
                            ElseIf _ImageH / _ImageW < _OutH / _OutW Then
                                _NewWT = _OutW : _NewHT = Int(_ImageH / _ImageW * _OutW)
                            Else
                                _NewWT = Int(_ImageW / _ImageH * _OutH) : _NewHT = _OutH
                            End If
                        Else
                            ' Otherwise the canvas shrinks to the fitted picture. A relatively
                            ' taller image is fixed to _OutH and a wider one to _OutW, so 600x800
                            ' into 160x160 gives 120x160.
                            If _ImageH / _ImageW = _OutH / _OutW Then
                                _W = _OutW : _H = _OutH
                            ElseIf _ImageH / _ImageW < _OutH / _OutW Then
                                _W = _OutW : _H = Int(_ImageH / _ImageW * _OutW)
                            Else
                                _W = Int(_ImageW / _ImageH * _OutH) : _H = _OutH
                            End If
                            _NewWT = _W : _NewHT = _H
                        End If
                        ' _CB_Dist centers the picture in the spare space, so a 160x120 picture on
                        ' a 160x160 canvas starts at top 20. Unchecked, the picture sits at the
                        ' top-left corner.
                        If _Form1._CB_Dist.Checked = True Then
                            _PLeft = (_W - _NewWT) / 2
                            _PTop = (_H - _NewHT) / 2
                        Else
                            _PLeft = 0 : _PTop = 0
                        End If
                        Using _TN As New System.Drawing.Bitmap(_W, _H)
                            Using _G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(_TN)
                                _G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                ' Unless _CB_BackTrans is checked, the canvas is first filled with
                                ' the color of _B_BackCol, which shows in any spare area.
                                If _Form1._CB_BackTrans.Checked = False Then _G.FillRectangle(New SolidBrush(_Form1._B_BackCol.BackColor), 0, 0, _W, _H)
                                _G.DrawImage(_BMP, _PLeft, _PTop, _NewWT, _NewHT)
                            End Using

                            ' ExifInfoコピー
                            _ExifPI = _BMP.PropertyItems
                            ' Each property item is copied on its own. An item the new bitmap
                            ' rejects is skipped so the rest still carry over.
                            If _ExifPI.Length > 0 Then
                                For Each _pItem In _ExifPI
                                    Try
                                        _TN.SetPropertyItem(_pItem)
                                    Catch ex As Exception
                                    End Try
                                Next
                            End If

                            Select Case _OutFmt
                                Case ".jpg"
                                    ' This first save uses default JPEG settings. The encoder
                                    ' found by MIME type then writes the same path again with the
                                    ' quality from _T_WrtQty.
                                    _TN.Save(_fn, System.Drawing.Imaging.ImageFormat.Jpeg)
                                    Dim _Params As New EncoderParameters(1)
                                    _Params.Param(0) = New EncoderParameter(Encoder.Quality, CInt(_Form1._T_WrtQty.Text))
                                    For Each _CodecInfo As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
                                        If _CodecInfo.MimeType = "image/jpeg" Then
                                            _TN.Save(_fn, _CodecInfo, _Params)
                                        End If
                                    Next
                                Case ".bmp"
                                    ' With _CB_256 checked, BMP and PNG output goes through
                                    ' _Save256 for a reduced palette. GIF output always uses the
                                    ' GDI+ GIF encoder.
                                    If _Form1._CB_256.Checked = True Then
                                        _Save256(_TN, _fn)
                                        Exit Select
                                    End If
                                    _TN.Save(_fn, System.Drawing.Imaging.ImageFormat.Bmp)
                                Case ".gif"
                                    _TN.Save(_fn, System.Drawing.Imaging.ImageFormat.Gif)
                                Case ".png"
                                    If _Form1._CB_256.Checked = True Then
                                        _Save256(_TN, _fn)
                                    Else
                                        _TN.Save(_fn, System.Drawing.Imaging.ImageFormat.Png)
                                    End If
                            End Select
                        End Using
                        ' Releases the loaded or cropped source bitmap once the thumbnail has been
                        ' written.
                        _BMP.Dispose()

                    Catch ex As Exception
                        _Form1._StsMsg.Text = _SrcFile & "がｴﾗｰになりました" : _Form1._Sts.Refresh()
                    End Try
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A Metafile (.wmf) is drawn into a Bitmap; every other image stays as it was loaded.
    ''' </summary>
    Private Function _ToBitmap(ByVal _Img As Image) As Bitmap
        If TypeOf _Img Is Metafile Then Return New Bitmap(_Img)
        Return _Img
    End Function

    ''' <summary>
    ''' Reduces _TN to a 256-color palette by saving it as GIF, whose GDI+ encoder writes 8-bit
    ''' indexed images. It then reloads that file and saves it to _DstFile as PNG or BMP, chosen by
    ''' the destination extension.
    ''' </summary>
    Public Sub _Save256(ByVal _TN As System.Drawing.Bitmap, ByVal _DstFile As String)
        Try
            Dim _pBMP As System.Drawing.Bitmap
            ' The temporary GIF is named after the destination's base name inside the program's
            ' Temp folder and is deleted once the final file is written.
            Dim _MkFile As String = Path.Combine(_StrUp, "Temp", Path.GetFileNameWithoutExtension(_DstFile) & ".gif")
            _TN.Save(_MkFile, System.Drawing.Imaging.ImageFormat.Gif)

            ' クイックロード(できるかどうか不明)
            _FileSize = FileLen(_MkFile)
            ' Uses the same memory-mapped quick load as _MkTN, with the same fallback to
            ' Bitmap.FromFile.
            _hFile = CreateFile(_MkFile, GENERIC_READ, 0, 0, OPEN_EXISTING, 0, 0)
            If _hFile > 0 Then
                _hFileMap = CreateFileMapping(_hFile, 0, PAGE_READONLY, 0, 0, _ShareName)
                CloseHandle(_hFile)
                If _hFileMap > 0 Then
                    _hMap = MapViewOfFile(_hFileMap, FILE_MAP_READ, 0, 0, _FileSize)
                    ReDim _Buf(_FileSize - 1)
                    Marshal.Copy(_hMap, _Buf, 0, _FileSize)
                    UnmapViewOfFile(_hMap)
                    CloseHandle(_hFileMap)
                    _Strm = New System.IO.MemoryStream(_Buf)
                    _pBMP = Bitmap.FromStream(_Strm)
                Else
                    _pBMP = Bitmap.FromFile(_MkFile)
                End If
            Else
                _pBMP = Bitmap.FromFile(_MkFile)
            End If

            If Path.GetExtension(_DstFile).ToLower = ".png" Then
                _pBMP.Save(_DstFile, System.Drawing.Imaging.ImageFormat.Png)
            Else
                _pBMP.Save(_DstFile, System.Drawing.Imaging.ImageFormat.Bmp)
            End If
            _pBMP.Dispose()
            File.Delete(_MkFile)
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads settings from OzMkTn.txt in the program folder, read as code page 932, into the form
    ''' controls and _CurFold. A missing file leaves every control as it is.
    ''' </summary>
    Public Sub _ReadIni()
        Try
            If File.Exists(Path.Combine(_StrUp, "OzMkTn.txt")) = True Then
                Dim _S As String
                Using _Stream As New StreamReader(Path.Combine(_StrUp, "OzMkTn.txt"), System.Text.Encoding.GetEncoding(932))
                    ' Each non-blank trimmed line is matched against every key, ignoring case, and
                    ' the value is the text after the key and its equals sign. For example,
                    ' OutW=160 sets _T_OutW to 160.
                    While _Stream.Peek >= 0
                        _S = Trim(_Stream.ReadLine)
                        If _S <> "" Then
                            If _S.ToLower.StartsWith("x=") Then _LocX = _S.Substring(2)
                            If _S.ToLower.StartsWith("y=") Then _LocY = _S.Substring(2)
                            If _S.ToLower.StartsWith("outh=") Then _Form1._T_OutH.Text = _S.Substring(5)
                            If _S.ToLower.StartsWith("outw=") Then _Form1._T_OutW.Text = _S.Substring(5)
                            If _S.ToLower.StartsWith("outfmt=") Then
                                Dim _Fmt As String = _S.Substring(7)
                                If _Fmt = "1" Then
                                    _Form1._RB_Jpg.Checked = True
                                ElseIf _Fmt = "2" Then
                                    _Form1._RB_BMP.Checked = True
                                ElseIf _Fmt = "3" Then
                                    _Form1._RB_Gif.Checked = True
                                ElseIf _Fmt = "4" Then
                                    _Form1._RB_PNG.Checked = True
                                End If
                            End If
                            ' CurDir sets _CurFold, shows it on the status line and selects it in
                            ' the folder tree.
                            If _S.ToLower.StartsWith("curdir=") Then _CurFold = _S.Substring(7) : _Form1._StsMsg.Text = _CurFold : _Form1._TV.OzSelectedDirectory = _CurFold
                            ' Check boxes take the True or False text written by _OutIni,
                            ' converted implicitly. Any other text throws, and the catch below
                            ' then stops reading the remaining lines.
                            If _S.ToLower.StartsWith("ovrwrt=") Then _Form1._CB_OvrWrt.Checked = _S.Substring(7)
                            If _S.ToLower.StartsWith("adbrnk=") Then _Form1._CB_Space.Checked = _S.Substring(7)
                            If _S.ToLower.StartsWith("dvidbrnk=") Then _Form1._CB_Dist.Checked = _S.Substring(9)
                            If _S.ToLower.StartsWith("trim=") Then _Form1._CB_Trim.Checked = _S.Substring(5)
                            If _S.ToLower.StartsWith("256col=") Then _Form1._CB_256.Checked = _S.Substring(7)
                            If _S.ToLower.StartsWith("delnoexist=") Then _Form1._CB_Del.Checked = _S.Substring(11)
                            If _S.ToLower.StartsWith("trimw=") Then _Form1._T_WndW.Text = _S.Substring(6)
                            If _S.ToLower.StartsWith("trimh=") Then _Form1._T_WndH.Text = _S.Substring(6)
                            If _S.ToLower.StartsWith("trimx=") Then _Form1._T_WndX.Text = _S.Substring(6)
                            If _S.ToLower.StartsWith("trimy=") Then _Form1._T_WndY.Text = _S.Substring(6)
                            If _S.ToLower.StartsWith("pxl=") Then _Form1._RB_Pixel.Checked = _S.Substring(4)
                            If _S.ToLower.StartsWith("pct=") Then _Form1._RB_Pct.Checked = _S.Substring(4)
                            If _S.ToLower.StartsWith("qlty=") Then _Form1._T_WrtQty.Text = _S.Substring(5)
                        End If
                    End While
                End Using
                ' The window position is applied once after all lines, using the last X and Y
                ' read, or 0 when a key is absent.
                _Form1.Location = New System.Drawing.Point(_LocX, _LocY)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current form settings to OzMkTn.txt, replacing the old file, with the same keys
    ''' and code page that _ReadIni reads, so the two routines must change together.
    ''' </summary>
    Public Sub _OutIni()
        Try
            Using _IniFile As New StreamWriter(Path.Combine(_StrUp, "OzMkTn.txt"), False, System.Text.Encoding.GetEncoding(932))
                _IniFile.WriteLine("X=" & _Form1.Location.X.ToString)
                _IniFile.WriteLine("Y=" & _Form1.Location.Y.ToString)
                _IniFile.WriteLine("OutH=" & _Form1._T_OutH.Text) : _IniFile.WriteLine("OutW=" & _Form1._T_OutW.Text)
                ' At most one OutFmt line is written, matching the checked format radio button.
                If _Form1._RB_Jpg.Checked = True Then _IniFile.WriteLine("OutFmt=1")
                If _Form1._RB_BMP.Checked = True Then _IniFile.WriteLine("OutFmt=2")
                If _Form1._RB_Gif.Checked = True Then _IniFile.WriteLine("OutFmt=3")
                If _Form1._RB_PNG.Checked = True Then _IniFile.WriteLine("OutFmt=4")
                _IniFile.WriteLine("CurDir=" & _Form1._TV.OzSelectedDirectory)
                _IniFile.WriteLine("OvrWrt=" & _Form1._CB_OvrWrt.Checked.ToString)
                _IniFile.WriteLine("AdBrnk=" & _Form1._CB_Space.Checked.ToString)
                _IniFile.WriteLine("DvidBrnk=" & _Form1._CB_Dist.Checked.ToString)
                _IniFile.WriteLine("Trim=" & _Form1._CB_Trim.Checked.ToString)
                _IniFile.WriteLine("256Col=" & _Form1._CB_256.Checked.ToString)
                _IniFile.WriteLine("DelNoExist=" & _Form1._CB_Del.Checked.ToString)
                _IniFile.WriteLine("TrimW=" & _Form1._T_WndW.Text) : _IniFile.WriteLine("TrimH=" & _Form1._T_WndH.Text)
                _IniFile.WriteLine("TrimX=" & _Form1._T_WndX.Text) : _IniFile.WriteLine("TrimY=" & _Form1._T_WndY.Text)
                _IniFile.WriteLine("Pxl=" & _Form1._RB_Pixel.Checked.ToString)
                _IniFile.WriteLine("Pct=" & _Form1._RB_Pct.Checked.ToString)
                _IniFile.WriteLine("Qlty=" & _Form1._T_WrtQty.Text)
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the time and the full exception text to Err.log in the program folder, replacing the
    ''' previous log, so only the latest error is kept. A failure to write the log is ignored.
    ''' </summary>
    Public Sub _LogOut(ByVal _OutEx As Exception)
        Try
            Dim _LogObj As New StreamWriter(Path.Combine(Application.StartupPath, "Err.log"), False, System.Text.Encoding.GetEncoding(932))
            _LogObj.WriteLine(Now.ToString)
            _LogObj.WriteLine(_OutEx.ToString)
            _LogObj.Close()
        Catch ex As Exception
        End Try
    End Sub
End Module
