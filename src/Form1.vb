''' <summary>
''' フォームクラス
''' </summary>
Public Class Form1

    ''' <summary>
    ''' After the form first appears, saved settings are loaded from the ini file, so the controls
    ''' hold their previous values before the user acts.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Call _ReadIni()                 'iniの読込
        Catch exx As Exception
            ' Each handler sends exceptions to _LogOut instead of letting them escape the UI
            ' event.
            Call _LogOut(exx)
        End Try
    End Sub

    ''' <summary>
    ''' iniファイルを書き込み
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Settings are saved here on close, pairing with the read in Me_Shown, so whatever is on
        ' screen when the form closes is what the next session loads.
        Try
            Call _OutIni()                  'iniの書込み
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _B_Go_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Go.Click
        Try
            ' The real processing lives in _Wk; this button only starts it.
            Call _Wk()
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _B_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_End.Click
        Try
            Me.Close()
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _B_BackCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_BackCol.Click
        Try
            ' If the dialog is cancelled, the current color is left unchanged.
            If _ColDlg.ShowDialog = DialogResult.Cancel Then
            Else
                ' The button's own BackColor is where the chosen background color is kept.
                _B_BackCol.BackColor = _ColDlg.Color
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

#Region "_TV_OzPathSelectEventHandler --------------------------------------------------------------------------------------"
    Private Sub _TV_DirectoryChanged(ByVal sender As Object, ByVal e As OzDirTV.OzDirectoryChangedEventArgs) Handles _TV.OzDirectoryChanged
        Try
            '対象パスの設定
            If e.DirectoryLink Then 'リンクの場合はリンク先
                _CurFold = e.LinkDirectory
            Else
                _CurFold = e.SelectedDirectory
            End If
            ' The status bar always shows the folder that will be processed.
            _StsMsg.Text = _CurFold
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub
#End Region

    Private Sub _RB_PNG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _RB_PNG.CheckedChanged
        Try
            ' Only PNG can use both the 256-color option and the transparent-background option.
            If _RB_PNG.Checked Then
                _CB_256.Enabled = True
                _CB_BackTrans.Enabled = True
            Else
                _CB_256.Enabled = False
                _CB_BackTrans.Enabled = False
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _RB_BMP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _RB_BMP.CheckedChanged
        Try
            ' BMP enables the 256-color option but never touches the transparency checkbox.
            If _RB_BMP.Checked Then
                _CB_256.Enabled = True
            Else
                _CB_256.Enabled = False
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _RB_JPG_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _RB_Jpg.CheckedChanged
        Try
            ' The quality box is editable only while JPEG is the output format.
            If _RB_Jpg.Checked Then
                _T_WrtQty.Enabled = True
            Else
                _T_WrtQty.Enabled = False
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _CB_Space_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CB_Space.CheckedChanged
        Try
            ' The space-related controls (_CB_Dist and the color button) work only with spacing
            ' on. Spacing and _CB_NoGrow exclude each other, so checking this box clears
            ' _CB_NoGrow.
            If _CB_Space.Checked Then
                _CB_Dist.Enabled = True
                _B_BackCol.Enabled = True
                _CB_NoGrow.Checked = False
            Else
                _CB_Dist.Enabled = False
                _B_BackCol.Enabled = False
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _CB_Trim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CB_Trim.CheckedChanged
        Try
            ' Trimming turns on the window size and position boxes and the format group together.
            If _CB_Trim.Checked Then
                _T_WndW.Enabled = True
                _T_WndH.Enabled = True
                _T_WndX.Enabled = True
                _T_WndY.Enabled = True
                _GrpFmt.Enabled = True
            Else
                _T_WndW.Enabled = False
                _T_WndH.Enabled = False
                _T_WndX.Enabled = False
                _T_WndY.Enabled = False
                _GrpFmt.Enabled = False
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub

    Private Sub _CB_NoGrow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CB_NoGrow.CheckedChanged
        Try
            ' Clearing _CB_Space runs its handler's unchecked branch, which disables _CB_Dist and
            ' the color button. That branch sets nothing back on _CB_NoGrow, so the two handlers
            ' don't loop.
            If _CB_NoGrow.Checked Then
                _CB_Space.Checked = False
            End If
        Catch exx As Exception
            Call _LogOut(exx)
        End Try
    End Sub


End Class
