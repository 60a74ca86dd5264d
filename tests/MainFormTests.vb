' Each test shows MainForm with the SystemFolder setting pointed at a fresh System32 folder, whose
' parent stands in for the Windows folder, and the hubusb key made or removed in Mono's registry.
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Registry path under HKLM for the hubusb service; the constructor and Dispose both delete it
    ''' with throwOnMissing False, so an absent key is not an error.
    ''' </summary>
    Const keyHubusb As String = "SYSTEM\CurrentControlSet\Services\hubusb"

    ''' <summary>
    ''' A random folder name under the temp path gives each test instance its own Windows folder, so
    ''' files left by one test never reach another.
    ''' </summary>
    Dim windir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())
    ''' <summary>
    ''' System32 lies inside windir, so the recursive delete in Dispose removes both folders and
    ''' every file the tests or the form wrote there.
    ''' </summary>
    Dim sysdir As String = System.IO.Path.Combine(windir, "System32")
    Dim form As SealSpyCleaner.MainForm

    Public Sub New()
        System.IO.Directory.CreateDirectory(sysdir)
        Registry.LocalMachine.DeleteSubKeyTree(keyHubusb, False)
        ' The setting is written before the form is created, so any reading of it by the form sees
        ' this test's folder rather than the real system folder.
        SealSpyCleaner.My.MySettings.Default("SystemFolder") = sysdir
        form = New SealSpyCleaner.MainForm
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Clears a key the test made, or one the form left when it was not deleted.
        Registry.LocalMachine.DeleteSubKeyTree(keyHubusb, False)
        System.IO.Directory.Delete(windir, True)
    End Sub

    Private Sub Make(ByVal folder As String, ByVal name As String)
        ' Empty files are enough because the tests check only whether a file exists.
        System.IO.File.WriteAllText(System.IO.Path.Combine(folder, name), "")
    End Sub

    ' Clicks the button and closes the confirmation message box that it shows.
    Private Sub ClickAndConfirm(ByVal button As Button)
        ' A Windows Forms timer ticks on the UI thread, so its Tick handler runs every 100 ms
        ' while the click's modal loop is pumping messages, and each tick closes the first open
        ' form that is not the main form.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If open IsNot form Then
                                           open.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        button.PerformClick()
        ' PerformClick has returned by this point, so disposing stops any further ticks from
        ' closing forms in later steps.
        timer.Dispose()
    End Sub

    <Fact>
    Public Sub StartEnablesOnlyTheStatusCheck()
        Assert.True(form.grpStatusCheck.Enabled)
        Assert.False(form.grp1st.Enabled)
        Assert.False(form.grp2nd.Enabled)
    End Sub

    <Fact>
    Public Sub StatusCheckReportsWhatItFindsAndEnablesStageOne()
        Make(windir, "usp10.dll")
        Make(sysdir, "hubusb.sys")
        ' CreateSubKey returns an open key; closing it at once leaves only the key's existence for
        ' the form to find.
        Registry.LocalMachine.CreateSubKey(keyHubusb).Close()

        ClickAndConfirm(form.btnStatusCheck)

        Assert.Contains("usp10.dllファイルが見つかりました。", form.txtStatusCheck.Text)
        Assert.Contains("hubusb.sysファイルが見つかりました。", form.txtStatusCheck.Text)
        Assert.Contains("hubusbレジストリが見つかりました。", form.txtStatusCheck.Text)
        Assert.True(form.grp1st.Enabled)
        Assert.False(form.grp2nd.Enabled)
    End Sub

    <Fact>
    Public Sub StatusCheckEnablesStageTwoForHubusbAlone()
        Make(sysdir, "hubusb.sys")

        ClickAndConfirm(form.btnStatusCheck)

        Assert.DoesNotContain("安全な状態です。", form.txtStatusCheck.Text)
        Assert.True(form.grp2nd.Enabled)
    End Sub

    <Fact>
    Public Sub StageOneRenamesUsp10()
        Make(windir, "usp10.dll")
        ClickAndConfirm(form.btnStatusCheck)

        ' Stage one is run only after the status check, because its group starts disabled and
        ' PerformClick does nothing on a button that cannot be selected.
        ClickAndConfirm(form.btn1st)

        Assert.False(System.IO.File.Exists(System.IO.Path.Combine(windir, "usp10.dll")))
        Assert.True(System.IO.File.Exists(System.IO.Path.Combine(windir, "usp10.txt")))
        Assert.Contains("usp10.txtファイルへ名前変更を行いました。", form.txt1st.Text)
    End Sub

    <Fact>
    Public Sub StageOneReportsTheFailureWhenUsp10TxtExists()
        Make(windir, "usp10.dll")
        Make(windir, "usp10.txt")
        ClickAndConfirm(form.btnStatusCheck)

        ' A plain PerformClick is used here, without the confirmation-closing timer.
        form.btn1st.PerformClick()

        Assert.True(System.IO.File.Exists(System.IO.Path.Combine(windir, "usp10.dll")))
        Assert.Contains("usp10.dllファイルを名前変更することができませんでした。", form.txt1st.Text)
    End Sub

    <Fact>
    Public Sub StageTwoDeletesTheFilesAndTheCheckedKey()
        ' Only usp10.txt is present, as it would be after stage one, alongside hubusb.sys and the
        ' key.
        Make(windir, "usp10.txt")
        Make(sysdir, "hubusb.sys")
        Registry.LocalMachine.CreateSubKey(keyHubusb).Close()
        ClickAndConfirm(form.btnStatusCheck)
        Assert.True(form.grp2nd.Enabled)

        ' The check box decides whether stage two also deletes the key; the unchecked case is the
        ' last test.
        form.chkDeleteRegistry.Checked = True
        ClickAndConfirm(form.btn2nd)

        Assert.False(System.IO.File.Exists(System.IO.Path.Combine(windir, "usp10.txt")))
        Assert.False(System.IO.File.Exists(System.IO.Path.Combine(sysdir, "hubusb.sys")))
        Assert.Null(Registry.LocalMachine.OpenSubKey(keyHubusb))
        Assert.Contains("hubusbレジストリを削除しました。", form.txt2nd.Text)
    End Sub

    <Fact>
    Public Sub CleanFolderIsReportedSafeWithBothStagesDisabled()
        ClickAndConfirm(form.btnStatusCheck)

        Assert.Contains("安全な状態です。", form.txtStatusCheck.Text)
        Assert.False(form.grp1st.Enabled)
        Assert.False(form.grp2nd.Enabled)
    End Sub

    <Fact>
    Public Sub StageTwoLeavesTheKeyWhenTheBoxIsUnchecked()
        Make(windir, "usp10.txt")
        Registry.LocalMachine.CreateSubKey(keyHubusb).Close()
        ClickAndConfirm(form.btnStatusCheck)

        ClickAndConfirm(form.btn2nd)

        ' OpenSubKey returns Nothing for a missing key, so a non-null result shows the key was
        ' kept.
        Assert.NotNull(Registry.LocalMachine.OpenSubKey(keyHubusb))
        Assert.DoesNotContain("hubusbレジストリを削除しました。", form.txt2nd.Text)
    End Sub
End Class
