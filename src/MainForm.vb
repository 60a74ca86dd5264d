' Checks for usp10.dll and usp10.txt in the Windows folder, hubusb.sys in System32 and a hubusb
' service key under HKLM, then unlocks up to two cleanup stages based on what it finds. The status
' check sets four flags that both stage handlers read later. Stage one renames usp10.dll to
' usp10.txt. Stage two deletes usp10.txt and hubusb.sys and, if the box is ticked, the registry
' key. Load must run before the check, and the check before either stage. Each action is judged by
' looking again afterwards, not by whether the call threw.
Imports Microsoft.Win32

Public Class MainForm

    Const fileUsp10 As String = "usp10.dll"
    Const fileUsp10Rename As String = "usp10.txt"
    Const fileHubusb As String = "hubusb.sys"
    Const subkeyHubusb As String = "hubusb"
    ''' <summary>
    ''' The trailing backslash lets subkeyHubusb be appended directly, giving
    ''' SYSTEM\CurrentControlSet\Services\hubusb under HKEY_LOCAL_MACHINE.
    ''' </summary>
    Const subkeyPath As String = "SYSTEM\CurrentControlSet\Services\"

    Dim sysdir As String ' System32フォルダ
    Dim windir As String ' Windowsフォルダ
    ''' <summary>
    ''' Only the status check sets these flags, and only to True. Because the check button is
    ''' disabled after one run, they reflect that single check for the rest of the session.
    ''' </summary>
    Dim existUsp10 As Boolean
    Dim existUsp10Rename As Boolean
    Dim existHubusb As Boolean
    Dim existRegistry As Boolean

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 初期設定
        grpStatusCheck.Enabled = True
        ' Both stage groups stay locked until the status check decides which of them apply.
        grp1st.Enabled = False
        grp2nd.Enabled = False

        existUsp10 = False
        existUsp10Rename = False
        existHubusb = False
        existRegistry = False

        ' フォルダの値を取得
        sysdir = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' A non-empty SystemFolder setting overrides the detected folder. windir is always the
        ' parent of sysdir, for example "C:\Windows\System32" gives "C:\Windows".
        If My.Settings.SystemFolder <> "" Then sysdir = My.Settings.SystemFolder
        windir = System.IO.Path.GetDirectoryName(sysdir)

        btnStatusCheck.Focus()

    End Sub

    ' 状態確認
    Private Sub btnStatusCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatusCheck.Click

        Dim hubusbReg As RegistryKey

        ' The report is rebuilt from scratch by appending one line per check.
        txtStatusCheck.Text = ""

        ' usp10.txt 確認
        If System.IO.File.Exists(windir & "\" & fileUsp10Rename) Then
            txtStatusCheck.Text &= "usp10.txtファイルが見つかりました。" & vbNewLine
            existUsp10Rename = True
        Else
            txtStatusCheck.Text &= "usp10.txtファイルは見つかりませんでした。" & vbNewLine
        End If

        ' usp10.dll 確認
        If System.IO.File.Exists(windir & "\" & fileUsp10) Then
            txtStatusCheck.Text &= "usp10.dllファイルが見つかりました。（危険）" & vbNewLine
            existUsp10 = True
        Else
            txtStatusCheck.Text &= "usp10.dllファイルは見つかりませんでした。（安全）" & vbNewLine
        End If

        ' hubusb.sys 確認
        If System.IO.File.Exists(sysdir & "\" & fileHubusb) Then
            txtStatusCheck.Text &= "hubusb.sysファイルが見つかりました。（危険）" & vbNewLine
            existHubusb = True
        Else
            txtStatusCheck.Text &= "hubusb.sysファイルは見つかりませんでした。（安全）" & vbNewLine
        End If

        'hubusb レジストリ
        hubusbReg = Registry.LocalMachine.OpenSubKey(subkeyPath & subkeyHubusb, False)
        If Not hubusbReg Is Nothing Then
            txtStatusCheck.Text &= "hubusbレジストリが見つかりました。（要注意）" & vbNewLine
            existRegistry = True
            hubusbReg.Close()
        Else
            txtStatusCheck.Text &= "hubusbレジストリは見つかりませんでした。（安全）" & vbNewLine
        End If

        ' 操作可否
        If existUsp10 Then
            txtStatusCheck.Text &= "対処が必要です。第一段階を実施して下さい。" & vbNewLine
            grp1st.Enabled = True
            btn1st.Focus()
        End If
        ' Both stages can be enabled at once when both usp10 files exist. Focus then ends on stage
        ' two because it is set last.
        ' hubusb.sys or the key alone is removed by stage two; with usp10.dll, stage one comes first.
        If existUsp10Rename Or (Not existUsp10 And (existHubusb Or existRegistry)) Then
            txtStatusCheck.Text &= "対処が必要です。第二段階を実施して下さい。" & vbNewLine
            grp2nd.Enabled = True
            btn2nd.Focus()
        End If

        ' 安全時
        If Not grp1st.Enabled And Not grp2nd.Enabled Then
            txtStatusCheck.Text &= "安全な状態です。引き続き、シールオンラインをお楽しみ下さい。" & vbNewLine
        End If

        ' Lets the text box repaint before the modal message box blocks the UI thread.
        Application.DoEvents()

        MessageBox.Show("メッセージを確認して下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        ' Disabling the check freezes the flags the stages depend on.
        btnStatusCheck.Enabled = False

    End Sub

    ' 第一段階
    Private Sub btn1st_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1st.Click

        txt1st.Text = ""

        If existUsp10 Then
            ' File.Move raises an exception instead of overwriting when usp10.txt already exists
            ' in the Windows folder, or without rights; the check below then reports the failure.
            Try
                System.IO.File.Move(windir & "\" & fileUsp10, windir & "\" & fileUsp10Rename)
            Catch ex As Exception
            End Try
            ' Success is judged by the old file being gone, since any exception from Move is
            ' swallowed above.
            If System.IO.File.Exists(windir & "\" & fileUsp10) Then
                txt1st.Text &= "usp10.dllファイルを名前変更することができませんでした。" & vbNewLine
                txt1st.Text &= "問題が発生しました。" & vbNewLine
                ' On failure the whole stage group is locked, so the rename cannot be retried in
                ' this session.
                grp1st.Enabled = False
                Exit Sub
            End If
            txt1st.Text &= "usp10.dllファイルをusp10.txtファイルへ名前変更を行いました。" & vbNewLine
        End If

        txt1st.Text &= "スパイ活動を停止させるためパソコンを再起動して下さい。" & vbNewLine
        txt1st.Text &= "その後、第二段階を実施して下さい。" & vbNewLine

        Application.DoEvents()

        MessageBox.Show("メッセージを確認して下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        ' Only the button is disabled, so the group's other controls stay as they were.
        btn1st.Enabled = False

    End Sub

    ' 第二段階
    Private Sub btn2nd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2nd.Click

        Dim hubusbReg As RegistryKey

        txt2nd.Text = ""

        ' Stage two trusts the flag from the one status check, not stage one's rename in this run.
        ' Since the check button is then disabled, usp10.txt is only deleted after restarting and
        ' checking again.
        ' A delete that fails (a locked file, no rights) raises an exception; the checks after each
        ' delete report the failure.
        If existUsp10Rename Then
            Try
                System.IO.File.Delete(windir & "\" & fileUsp10Rename)
            Catch ex As Exception
            End Try
            If System.IO.File.Exists(windir & "\" & fileUsp10Rename) Then
                txt2nd.Text &= "usp10.txtファイルを削除することができませんでした。" & vbNewLine
                txt2nd.Text &= "問題が発生しました。" & vbNewLine
                grp2nd.Enabled = False
                Exit Sub
            End If
            txt2nd.Text &= "usp10.txtファイルを削除しました。" & vbNewLine
        End If

        ' hubusb.sys is deleted from System32, not the Windows folder. This runs only if the
        ' status check found the file.
        If existHubusb Then
            Try
                System.IO.File.Delete(sysdir & "\" & fileHubusb)
            Catch ex As Exception
            End Try
            If System.IO.File.Exists(sysdir & "\" & fileHubusb) Then
                txt2nd.Text &= "hubusb.sysファイルを削除することができませんでした。" & vbNewLine
                txt2nd.Text &= "問題が発生しました。" & vbNewLine
                grp2nd.Enabled = False
                Exit Sub
            End If
            txt2nd.Text &= "hubusb.sysファイルを削除しました。" & vbNewLine
        End If

        ' Removing the key depends only on the checkbox, not on existRegistry. DeleteSubKeyTree
        ' with False does not throw when the key is missing, so an absent key is reported as
        ' deleted.
        If chkDeleteRegistry.Checked Then
            Try
                Registry.LocalMachine.DeleteSubKeyTree(subkeyPath & subkeyHubusb, False)
            Catch ex As Exception
            End Try
            ' The key is reopened to confirm it is gone, because any error from the delete was
            ' discarded.
            hubusbReg = Registry.LocalMachine.OpenSubKey(subkeyPath & subkeyHubusb, False)
            If Not hubusbReg Is Nothing Then
                hubusbReg.Close()
                txt2nd.Text &= "hubusbレジストリを削除することができませんでした。" & vbNewLine
                txt2nd.Text &= "問題が発生しました。" & vbNewLine
                grp2nd.Enabled = False
                Exit Sub
            End If
            txt2nd.Text &= "hubusbレジストリを削除しました。" & vbNewLine
        End If

        txt2nd.Text &= "念のため、パソコンを再起動して下さい。" & vbNewLine

        Application.DoEvents()

        MessageBox.Show("メッセージを確認して下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        btn2nd.Enabled = False
        ' The checkbox is locked together with the button, so stage two runs at most once per
        ' session.
        chkDeleteRegistry.Enabled = False

    End Sub
End Class
