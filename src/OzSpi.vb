Namespace OzSPI

    ''' <summary>
    ''' Loads the Susie image plug-ins (*.spi) in a folder beside the program and decodes the
    ''' formats they list.
    ''' </summary>
    Public Class OzSpi
        Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal FileName As String) As IntPtr
        Private Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As IntPtr, ByVal ProcName As String) As IntPtr
        Private Declare Function LocalLock Lib "kernel32" (ByVal hMem As IntPtr) As IntPtr
        Private Declare Function LocalFree Lib "kernel32" (ByVal hMem As IntPtr) As IntPtr

        <UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet:=CharSet.Ansi)>
        Private Delegate Function GetPluginInfoProc(ByVal infono As Integer, ByVal buf As System.Text.StringBuilder, ByVal buflen As Integer) As Integer
        <UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet:=CharSet.Ansi)>
        Private Delegate Function IsSupportedProc(ByVal filename As String, ByVal dw() As Byte) As Integer
        <UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet:=CharSet.Ansi)>
        Private Delegate Function GetPictureProc(ByVal buf As String, ByVal len As Integer, ByVal flag As Integer, ByRef pHBInfo As IntPtr, ByRef pHBm As IntPtr, ByVal progress As IntPtr, ByVal lData As Integer) As Integer

        Private Class _Plugin
            Public _Exts As New List(Of String), _IsSupported As IsSupportedProc, _GetPicture As GetPictureProc
        End Class

        Private _Plugins As New List(Of _Plugin)
        ''' <summary>The lower-case extensions (".pic") that the plug-ins read.</summary>
        Public CorrespondingType() As String

        ''' <summary>
        ''' Loads every image plug-in (API version "00IN") in the folder _Dir beside the program; a
        ''' missing folder means no plug-ins.
        ''' </summary>
        Public Sub New(ByVal _Dir As String)
            Dim _SpiDir As String = Application.StartupPath & _Dir
            If Directory.Exists(_SpiDir) Then
                For Each _File As String In Directory.GetFiles(_SpiDir, "*.spi")
                    Dim _hLib As IntPtr = LoadLibrary(_File)
                    If _hLib = IntPtr.Zero Then Continue For
                    Dim _Info As GetPluginInfoProc = _Proc(_hLib, "GetPluginInfo", GetType(GetPluginInfoProc))
                    Dim _Buf As New System.Text.StringBuilder(256)
                    If _Info Is Nothing OrElse _Info(0, _Buf, _Buf.Capacity) = 0 OrElse _Buf.ToString.StartsWith("00IN") = False Then Continue For
                    Dim _P As New _Plugin
                    _P._IsSupported = _Proc(_hLib, "IsSupported", GetType(IsSupportedProc))
                    _P._GetPicture = _Proc(_hLib, "GetPicture", GetType(GetPictureProc))
                    If _P._IsSupported Is Nothing OrElse _P._GetPicture Is Nothing Then Continue For
                    ' 2, 4, 6, ... are the extension filters, such as "*.pic;*.mag".
                    Dim _No As Integer = 2
                    While _Info(_No, _Buf, _Buf.Capacity) > 0
                        For Each _Flt As String In _Buf.ToString.Split(";"c)
                            _P._Exts.Add(Path.GetExtension(_Flt.Trim).ToLower)
                        Next
                        _No = _No + 2
                    End While
                    _Plugins.Add(_P)
                Next
            End If
            CorrespondingType = _Plugins.SelectMany(Function(_P As _Plugin) _P._Exts).Distinct.ToArray
        End Sub

        Private Function _Proc(ByVal _hLib As IntPtr, ByVal _Name As String, ByVal _Type As Type) As [Delegate]
            Dim _Addr As IntPtr = GetProcAddress(_hLib, _Name)
            If _Addr = IntPtr.Zero Then Return Nothing
            Return Marshal.GetDelegateForFunctionPointer(_Addr, _Type)
        End Function

        ''' <summary>
        ''' Decodes the file with the first plug-in that lists its extension and reads it, or
        ''' returns Nothing when none does.
        ''' </summary>
        Public Function GetPicture(ByVal _File As String) As Bitmap
            Dim _Ext As String = Path.GetExtension(_File).ToLower
            ' IsSupported reads the file's first 2 KB.
            Dim _Head(2047) As Byte
            Using _Strm As FileStream = File.OpenRead(_File)
                _Strm.Read(_Head, 0, _Head.Length)
            End Using
            For Each _P As _Plugin In _Plugins
                If _P._Exts.Contains(_Ext) AndAlso _P._IsSupported(_File, _Head) <> 0 Then
                    Dim _hInfo As IntPtr, _hBm As IntPtr
                    If _P._GetPicture(_File, 0, 0, _hInfo, _hBm, IntPtr.Zero, 0) = 0 Then
                        Try
                            Return _DibToBitmap(LocalLock(_hInfo), LocalLock(_hBm))
                        Finally
                            LocalFree(_hInfo) : LocalFree(_hBm)
                        End Try
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a BMP file in memory from a BITMAPINFO (header and any palette or bit masks) and
        ''' the DIB rows, and lets GDI+ read it, so every bit depth of a DIB is read.
        ''' </summary>
        Private Function _DibToBitmap(ByVal _pInfo As IntPtr, ByVal _pBits As IntPtr) As Bitmap
            Dim _HdrSize As Integer = Marshal.ReadInt32(_pInfo, 0), _Width As Integer = Marshal.ReadInt32(_pInfo, 4)
            Dim _Height As Integer = Math.Abs(Marshal.ReadInt32(_pInfo, 8)), _BitCount As Integer = Marshal.ReadInt16(_pInfo, 14)
            Dim _Compression As Integer = Marshal.ReadInt32(_pInfo, 16), _ImageSize As Integer = Marshal.ReadInt32(_pInfo, 20)
            Dim _ClrUsed As Integer = Marshal.ReadInt32(_pInfo, 32)
            If _BitCount <= 8 AndAlso _ClrUsed = 0 Then _ClrUsed = 1 << _BitCount
            Dim _InfoSize As Integer = _HdrSize + _ClrUsed * 4
            ' BI_BITFIELDS after a plain BITMAPINFOHEADER: three colour masks follow it.
            If _Compression = 3 AndAlso _HdrSize = 40 Then _InfoSize = _InfoSize + 12
            If _ImageSize = 0 Then _ImageSize = ((_Width * _BitCount + 31) \ 32) * 4 * _Height
            Dim _Bmp(14 + _InfoSize + _ImageSize - 1) As Byte
            _Bmp(0) = AscW("B") : _Bmp(1) = AscW("M")
            BitConverter.GetBytes(_Bmp.Length).CopyTo(_Bmp, 2)
            BitConverter.GetBytes(14 + _InfoSize).CopyTo(_Bmp, 10)
            Marshal.Copy(_pInfo, _Bmp, 14, _InfoSize)
            Marshal.Copy(_pBits, _Bmp, 14 + _InfoSize, _ImageSize)
            Return Bitmap.FromStream(New MemoryStream(_Bmp))
        End Function
    End Class

End Namespace
