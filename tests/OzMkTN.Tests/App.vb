<Assembly: Xunit.v3.Parallelization(Mode:=Xunit.Sdk.ParallelMode.None)>

''' <summary>
''' The program as a user starts it: Module1.Main on a UI thread of its own, once for all tests.
''' Tests act on its window through Ui, as its controls would.
''' </summary>
Friend Module App
    Private _Form As Form1

    Friend Function Form() As Form1
        If _Form Is Nothing Then
            File.Delete(Path.Combine(Application.StartupPath, "OzMkTn.txt"))
            Dim _Thread As New Threading.Thread(AddressOf Module1.Main)
            _Thread.SetApartmentState(Threading.ApartmentState.STA)
            _Thread.IsBackground = True
            _Thread.Start()
            While Application.OpenForms.Count = 0 OrElse Not Application.OpenForms(0).Visible
                Threading.Thread.Sleep(50)
            End While
            _Form = Application.OpenForms(0)
            Ui(Sub() Return)
        End If
        Return _Form
    End Function

    Friend Sub Ui(ByVal _Action As Action)
        Form.Invoke(_Action)
    End Sub

    ''' <summary>Sets the options up from the designer's values, presses 開始 on the folder and puts the values back; returns the status text.</summary>
    Friend Function Go(ByVal _Dir As String, Optional ByVal _Setup As Action(Of Form1) = Nothing) As String
        Dim _Sts As String = Nothing
        Ui(Sub()
               Dim f As Form1 = Form()
               If _Setup IsNot Nothing Then _Setup(f)
               _CurFold = _Dir
               f._B_Go.PerformClick()
               _Sts = f._StsMsg.Text
               Defaults(f)
           End Sub)
        Return _Sts
    End Function

    Friend Sub Defaults(ByVal f As Form1)
        f._RB_Jpg.Checked = True : f._CB_OvrWrt.Checked = True : f._CB_Space.Checked = False : f._CB_Dist.Checked = True
        f._CB_NoGrow.Checked = True : f._CB_Del.Checked = True : f._CB_Trim.Checked = False : f._RB_Pct.Checked = True
        f._CB_256.Checked = False : f._CB_BackTrans.Checked = False : f._B_BackCol.BackColor = Color.Black
        f._T_OutW.Text = "120" : f._T_OutH.Text = "120" : f._T_WrtQty.Text = "90"
        f._T_WndW.Text = "100" : f._T_WndH.Text = "100" : f._T_WndX.Text = "0" : f._T_WndY.Text = "0"
    End Sub

    Friend Function NewFolder() As String
        Dim _Dir As String = Path.Combine(Path.GetTempPath, "oztest-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(_Dir)
        Return _Dir
    End Function

    ''' <summary>Saves a picture in the format its extension names: the left half _Left, the right half _Right.</summary>
    Friend Sub Picture(ByVal _File As String, ByVal _W As Integer, ByVal _H As Integer, ByVal _Left As Color, Optional ByVal _Right As Color = Nothing)
        If _Right = Nothing Then _Right = _Left
        Directory.CreateDirectory(Path.GetDirectoryName(_File))
        Using _Bmp As New Bitmap(_W, _H), _G As Graphics = Graphics.FromImage(_Bmp)
            _G.Clear(_Left)
            _G.FillRectangle(New SolidBrush(_Right), _W \ 2, 0, _W - _W \ 2, _H)
            Select Case Path.GetExtension(_File)
                Case ".png" : _Bmp.Save(_File, Imaging.ImageFormat.Png)
                Case ".gif" : _Bmp.Save(_File, Imaging.ImageFormat.Gif)
                Case ".bmp" : _Bmp.Save(_File, Imaging.ImageFormat.Bmp)
                Case Else : _Bmp.Save(_File, Imaging.ImageFormat.Jpeg)
            End Select
        End Using
    End Sub

    ''' <summary>Reads a thumbnail without holding the file open.</summary>
    Friend Function Thumb(ByVal _File As String) As Bitmap
        Return New Bitmap(New MemoryStream(File.ReadAllBytes(_File)))
    End Function

    ''' <summary>True when the two colours differ by no more than _Tol in each channel, alpha included.</summary>
    Friend Function Near(ByVal _A As Color, ByVal _B As Color, Optional ByVal _Tol As Integer = 40) As Boolean
        Return Math.Abs(CInt(_A.R) - _B.R) <= _Tol AndAlso Math.Abs(CInt(_A.G) - _B.G) <= _Tol AndAlso Math.Abs(CInt(_A.B) - _B.B) <= _Tol AndAlso Math.Abs(CInt(_A.A) - _B.A) <= _Tol
    End Function
End Module
