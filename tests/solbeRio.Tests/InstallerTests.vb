Imports System.IO
Imports System.Reflection
Imports LordeRel

''' <summary>
''' The installer's jobs through its own form against the stand-in server: the start (server choice,
''' file list), Download and Run with its skip rule and Stop, Run Installed, the IE proxy option and
''' About. The user's way to the stand-in is Use IE Proxy, whose system proxy reads http_proxy,
''' which the stand-in server's fixture sets when the environment has none.
''' Downloads go to a folder of the test's own; the programs they start are ended again.
''' </summary>
Public Class InstallerTests
    Implements IClassFixture(Of StandInServer), IDisposable
    Private ReadOnly folder As String = "installerTests" & Guid.NewGuid.ToString("N")
    ' Named as the form names its own folder (temp path & "\valuationTutor\"); MONO_IOMAP maps it.
    Private ReadOnly temp As String = Path.GetTempPath & folder & "\"
    Private ReadOnly exeDir As String

    Public Sub New(ByVal server As StandInServer)
        reset()
        Global.LordeRel.My.Settings.IEProxy = True
        Directory.CreateDirectory(temp)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "stubs", "server"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c, "\"c))
        Loop
        exeDir = Path.Combine(dir, "002_solbeRio", "src", "bin", "Debug", "net48") & "/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        endProgramsFrom(folder)
        Directory.Delete(temp, True)
    End Sub

    ''' <summary>The installer as it starts, with its download folder pointed at the test's own.</summary>
    Private Function started() As valTutInstaller
        Dim inst As New valTutInstaller
        inst.Show()
        GetType(valTutInstaller).GetField("strTempPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(inst, temp)
        Return inst
    End Function

    Private Shared Function fileList(ByVal inst As valTutInstaller) As IEnumerable(Of String)
        Dim lines() As String = GetType(valTutInstaller).GetField("iniFile", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(inst)
        Return lines.Select(Function(l) l.Substring(l.IndexOf("="c) + 1))
    End Function

    ''' <summary>Runs act; the text of every dialog that shows meanwhile is returned and the dialog closed.</summary>
    Private Shared Function dialogsDuring(ByVal act As Action) As List(Of String)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible))
        Dim texts As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Not seen.Contains(x)).ToList
                                       texts.Add(String.Join(Environment.NewLine, {f.Text, messageText(f)}.Concat(f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        Return texts
    End Function

    ''' <summary>Mono's message box draws its text and keeps it in msgbox_text; Nothing for other windows.</summary>
    Private Shared Function messageText(ByVal f As Form) As String
        Return CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f))
    End Function

    ''' <summary>Ends the programs started from a folder of that name; True when there was one.</summary>
    Private Shared Function endProgramsFrom(ByVal folder As String) As Boolean
        Dim found As Boolean = False
        For Each p As Process In Process.GetProcesses
            Try
                If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(folder) Then
                    p.Kill()
                    found = True
                End If
            Catch ex As Exception
            End Try
        Next
        Return found
    End Function

    <Fact>
    Public Sub StartChoosesTheServerAndReadsTheFileList()
        strGARRERIAPath = Nothing
        Using inst As valTutInstaller = started()
            Assert.Equal("http://www.primary-server.example/", strGARRERIAPath)
            Assert.Equal("Ready", inst.lblStatus.Text)
            Assert.Equal("solbeRio.exe", GetType(valTutInstaller).GetField("exeName", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(inst))
            Assert.Contains("DotNetZip.dll", fileList(inst))
            Assert.All(fileList(inst), Sub(name) Assert.True(File.Exists(exeDir & name), name))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadAndRunFetchesEveryFileAndTheConfigAndStartsTheProgram()
        Using inst As valTutInstaller = started()
            Assert.Empty(dialogsDuring(Sub() inst.btnUpgrade.PerformClick()))
            Dim programStarted As Boolean = endProgramsFrom(folder)
            For Each name As String In fileList(inst)
                Assert.Equal(File.ReadAllBytes(exeDir & name), File.ReadAllBytes(temp & name))
            Next
            Assert.Equal(File.ReadAllText(exeDir & "solbeRio.exe.config"), File.ReadAllText(temp & "solbeRio.exe.config"))
            Assert.True(programStarted)
            ' A download that fails, here because a folder holds the program's name, is reported and
            ' nothing is started.
            File.Delete(temp & "solbeRio.exe")
            Directory.CreateDirectory(temp & "solbeRio.exe")
            Assert.Single(dialogsDuring(Sub() inst.btnUpgrade.PerformClick()), Function(t) t.Contains("Unable to download : " & temp & "solbeRio.exe"))
            Assert.False(endProgramsFrom(folder))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadSkipsFilesOfTheServersSizeAndFetchesTheOthers()
        Dim old As New Date(2001, 1, 1)
        File.Copy(exeDir & "solbeRio.exe", temp & "solbeRio.exe")
        File.SetLastWriteTime(temp & "solbeRio.exe", old)
        File.WriteAllText(temp & "DotNetZip.dll", "an older copy")
        Using inst As valTutInstaller = started()
            inst.btnUpgrade.PerformClick()
            endProgramsFrom(folder)
        End Using
        Assert.Equal(old, File.GetLastWriteTime(temp & "solbeRio.exe"))
        Assert.Equal(File.ReadAllBytes(exeDir & "DotNetZip.dll"), File.ReadAllBytes(temp & "DotNetZip.dll"))
    End Sub

    <Fact>
    Public Sub StopDuringADownloadCancelsItAndRunsNothing()
        Using inst As valTutInstaller = started()
            AddHandler inst.lblFileName.TextChanged, Sub() If inst.btnStop.Visible Then inst.btnStop.PerformClick()
            inst.btnUpgrade.PerformClick()
            Assert.Equal("Download cancelled", inst.lblStatus.Text)
            Assert.False(inst.btnStop.Visible)
            Assert.False(File.Exists(temp & fileList(inst).Last))
            Assert.False(endProgramsFrom(folder))
        End Using
    End Sub

    <Fact>
    Public Sub RunInstalledStartsTheDownloadedCopy()
        Using inst As valTutInstaller = started()
            For Each name As String In fileList(inst).Concat({"solbeRio.exe.config"})
                File.Copy(exeDir & name, temp & name)
            Next
            inst.btnRunTut.PerformClick()
            Assert.True(endProgramsFrom(folder))
        End Using
    End Sub

    <Fact>
    Public Sub UseIEProxyTogglesAndIsRememberedAtTheNextStart()
        Using inst As valTutInstaller = started()
            Assert.True(inst.UseIEProxyToolStripMenuItem.Checked)
            inst.UseIEProxyToolStripMenuItem.PerformClick()
            Assert.False(inst.UseIEProxyToolStripMenuItem.Checked)
            Assert.NotNull(myProxy)
            Assert.Null(myWebProxy)
        End Using
        Global.LordeRel.My.Settings.Reload()
        Using inst As valTutInstaller = started()
            Assert.False(inst.UseIEProxyToolStripMenuItem.Checked)
            inst.UseIEProxyToolStripMenuItem.PerformClick()
            Assert.True(inst.UseIEProxyToolStripMenuItem.Checked)
            Assert.Null(myProxy)
            Assert.NotNull(myWebProxy)
        End Using
        Global.LordeRel.My.Settings.Reload()
        Assert.True(Global.LordeRel.My.Settings.IEProxy)
    End Sub

    <Fact>
    Public Sub AboutShowsNameBuildDateAndVersion()
        Using inst As valTutInstaller = started()
            Dim text As String = Assert.Single(dialogsDuring(Sub() inst.AboutToolStripMenuItem.PerformClick()))
            Assert.Contains("LordeRel" & Environment.NewLine & "(C) " & Now.Year, text)
            Assert.Matches("Build Date: \d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}", text)
            Assert.Matches("Version: \d+\.\d+", text)
            Assert.Contains("Configuration received from http://www.primary-server.example/", text)
        End Using
    End Sub
End Class
