Imports System.Net
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Public Class valTutInstaller
    ''' <summary>
    ''' Set by the Stop button and polled inside the download wait loop in downloadAndRun, where it
    ''' cancels the transfer in progress and ends the whole run.
    ''' </summary>
    Dim boolStop As Boolean
    ''' <summary>
    ''' Set in downloadAndRun when the entry naming exeName finishes without a reported failure.
    ''' This includes the case where the download is skipped because the local copy already matches;
    ''' only then is the downloaded program launched.
    ''' </summary>
    Dim boolExeDownloaded As Boolean
    ''' <summary>
    ''' Written only by the DownloadCompleted handler; the wait loop in downloadAndRun spins until
    ''' both this is True and the WebClient is no longer busy.
    ''' </summary>
    Dim boolDownloadDone As Boolean
    Dim boolDownloadFailed As Boolean
    Dim strTempPath As String
    Dim strAppPath As String
    Dim exeName As String
    Const cNotRunning As Integer = 1
    Const cRunCopy As Integer = 2
    Const cDontRunCopy As Integer = 3
    Const valTutIniFile As String = "public/modules/valuationTutor/exe/valTutFiles.txt"
    Const valTutExePath As String = "public/modules/valuationTutor/exe/"
    ''' <summary>
    ''' Lines of the downloaded file list, one element per line, or Nothing when the list could not
    ''' be fetched; downloadAndRun treats Nothing as a reason to abort.
    ''' </summary>
    Dim iniFile() As String
    Dim boolFolderWriteAccess As Boolean
    Dim boolTempWriteAccess As Boolean
    Dim boolInternet As Boolean

    Const SW_SHOWNORMAL = 1
    Const SW_SHOW = 5

    Private Declare Auto Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As Int32) As Int64
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Integer

    Private Sub valTutInstaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFileName.Visible = False
        ProgressBar1.Visible = False
        btnStop.Visible = False
        ' Write access is probed by writing a small file rather than by inspecting permissions, so
        ' any failure (read-only folder, denied access, full disk) leaves the flag False.
        boolFolderWriteAccess = True
        strAppPath = Application.StartupPath
        If Not strAppPath.EndsWith("\") Then strAppPath &= "\"
        Try
            My.Computer.FileSystem.WriteAllText(strAppPath & "tmp.txt", "text", False)
            boolFolderWriteAccess = True
        Catch ex As Exception
            boolFolderWriteAccess = False
        End Try
        ' The working folder is a "valuationTutor" subfolder of the user temp folder, always
        ' ending in a backslash, e.g. C:\Temp becomes C:\Temp\valuationTutor\ either way the
        ' branch goes.
        strTempPath = System.IO.Path.GetTempPath()
        If Not strTempPath.EndsWith("\") Then
            strTempPath &= "\valuationTutor\"
        Else
            strTempPath &= "valuationTutor\"
        End If

        ' Downloads only go to this temp folder, so downloadAndRun refuses to start when this
        ' probe fails.
        boolTempWriteAccess = False
        Try
            If Not Directory.Exists(strTempPath) Then Directory.CreateDirectory(strTempPath)
            My.Computer.FileSystem.WriteAllText(strTempPath & "tmp.txt", "text", False)
            boolTempWriteAccess = True
        Catch ex As Exception
            boolTempWriteAccess = False
        End Try

        ' The form is shown before the network work below, so the status label can report progress
        ' while the server is contacted.
        Me.Show()
        myProxy = Nothing
        myWebProxy = Nothing
        myProxy = New System.Net.WebProxy
        myProxy.UseDefaultCredentials = True
        UseIEProxyToolStripMenuItem.Checked = False
        ' After this block exactly one of myProxy and myWebProxy is set: either the system (IE)
        ' proxy, or a plain WebProxy that sends default credentials. The download code relies on
        ' that split to pick the proxy for WebClient.
        If My.Settings.IEProxy Then
            myWebProxy = System.Net.WebRequest.GetSystemWebProxy
            myProxy = Nothing
            UseIEProxyToolStripMenuItem.Checked = True
        Else
            myProxy = New System.Net.WebProxy
            myProxy.UseDefaultCredentials = True
            UseIEProxyToolStripMenuItem.Checked = False
        End If
        ' The server base path must be chosen before getIniFile, which builds its URL from
        ' strGARRERIAPath.
        setGARRERIAPathNew(lblStatus)
        setlabeltext(lblStatus, "Ready", Color.LightGreen, Color.Black)
        getIniFile()
        Try
            ' When the tutor is already running and the user declines a second copy, the existing
            ' window is restored and brought forward, and this launcher ends. Any error during the
            ' check is swallowed, so startup continues.
            If isRunning(exeName) Then
                If MsgBox("GARRERIA Valuation Tutor is already running.  Do you want to run another copy?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Dim handle As Long = appMainWindowHandle(exeName)
                    ShowWindow(handle, SW_SHOWNORMAL)
                    SetForegroundWindow(handle)
                    End
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Downloads the file list and takes exeName from the first line ending in ".exe"
    ''' (case-insensitive), falling back to the built-in name when the list is missing, has no such
    ''' line, or yields an empty name. Lines are split on Environment.NewLine, so a list using bare
    ''' line feeds stays as one element.
    ''' </summary>
    Private Sub getIniFile()
        Dim strTemp As String
        Dim iniAll As String
        iniFile = Nothing
        exeName = "solbeRio.exe"
        Try
            iniAll = garreriaCommon.downloadTextFile(strGARRERIAPath & valTutIniFile, myProxy, myWebProxy)
            iniFile = Split(iniAll, Environment.NewLine)
        Catch ex As Exception
            iniFile = Nothing
        End Try
        If iniFile Is Nothing Then
            exeName = "solbeRio.exe"
        Else
            For Each strTemp In iniFile
                If strTemp.ToLower.EndsWith(".exe") Then
                    exeName = grabIniElement(strTemp)
                    Exit For
                End If
            Next
        End If
        If exeName = "" Then exeName = "solbeRio.exe"
    End Sub
    ''' <summary>
    ''' Refresh repaints the label at once, so status text shows even while long synchronous work
    ''' blocks the message loop.
    ''' </summary>
    Private Sub setlabeltext(ByVal lbl As Label, ByVal strText As String, ByVal backColor As Color, ByVal foreColor As Color)
        lbl.Text = strText
        lbl.BackColor = backColor
        lbl.ForeColor = foreColor
        lbl.Refresh()
    End Sub

    ''' <summary>
    ''' Picks the server base path by fetching each server's root page in turn. The first non-empty
    ''' response wins: the primary server first, then the mirror. If both fail, it falls back to the
    ''' primary path. When no network is available, strGARRERIAPath keeps whatever value it already
    ''' had.
    ''' </summary>
    Private Sub setGARRERIAPathNew(ByVal lbl As Label)
        Dim strTemp As String = ""
        If My.Computer.Network.IsAvailable Then
            Try
                setlabeltext(lblStatus, "Connecting to GARRERIA Server...", Color.Navy, Color.White)
                strTemp = downloadTextFile("http://www.primary-server.example", myProxy, myWebProxy)
                If strTemp <> "" Then
                    strGARRERIAPath = "http://www.primary-server.example/"
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            Try
                setlabeltext(lblStatus, "Unable to connect to primary-server.example, connecting to mirror-server.example ...", Color.DarkMagenta, Color.White)
                strTemp = downloadTextFile("http://www.mirror-server.example", myProxy, myWebProxy)
                If strTemp <> "" Then
                    strGARRERIAPath = "http://www.mirror-server.example/"
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            strGARRERIAPath = "http://www.primary-server.example/"

        End If

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim msg As String

        msg = Application.ProductName & Environment.NewLine & _
              "(C) " & Now.Year.ToString & " " & Application.CompanyName

        msg = msg & Environment.NewLine & "Build Date: " & RetrieveLinkerTimestamp(Application.ExecutablePath).ToString("yyyy/MM/dd HH:mm:ss")

        msg = msg & Environment.NewLine & "Version: " & Application.ProductVersion
        msg = msg & Environment.NewLine & "Configuration received from " & strGARRERIAPath & Environment.NewLine

        msg = msg & Environment.NewLine & "This computer program is protected by copyright law and international treaties. Any reproduction or unauthorized distribution of this program or any portion of it is strictly prohibited"
        frmMessage.Label1.Text = msg
        frmMessage.ShowDialog()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        boolStop = True

    End Sub

    ''' <summary>
    ''' Toggles and persists the proxy choice, then applies the same one-of-two rule as the Load
    ''' handler, so the next download uses the new proxy without a restart.
    ''' </summary>
    Private Sub UseIEProxyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseIEProxyToolStripMenuItem.Click
        If UseIEProxyToolStripMenuItem.Checked = False Then
            My.Settings.IEProxy = True
            My.Settings.Save()
            myWebProxy = System.Net.WebRequest.GetSystemWebProxy
            myProxy = Nothing
            UseIEProxyToolStripMenuItem.Checked = True
        Else
            My.Settings.IEProxy = False
            My.Settings.Save()
            myProxy = New System.Net.WebProxy
            myProxy.UseDefaultCredentials = True
            myWebProxy = Nothing
            UseIEProxyToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the first "=" when one exists, otherwise the whole line. For example
    ''' "exe=tutor.exe" gives "tutor.exe", "a=b=c" gives "b", and "x=" gives an empty string.
    ''' </summary>
    Private Function grabIniElement(ByVal strLine As String) As String
        Dim strArray() As String
        If strLine.Contains("=") Then
            strArray = Split(strLine, "=")
            If strArray.GetUpperBound(0) >= 1 Then
                Return strArray(1)
            Else
                Return strLine
            End If
        Else
            Return strLine
        End If
    End Function
    Private Sub createTempPath(ByVal strFolderName As String, ByRef strTempPath As String)
        Dim strAppPath As String
        Dim reader As StreamReader
        strAppPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        If Not strAppPath.EndsWith("\") Then strAppPath = strAppPath & "\"
        If Not File.Exists(strAppPath & "download.ini") Then
            strTempPath = System.IO.Path.GetTempPath() & strFolderName
        Else
            reader = File.OpenText(strAppPath & "download.ini")
            strTempPath = reader.ReadLine
            reader.Close()
            If Not strTempPath.EndsWith("\") Then strTempPath = strTempPath & "\"
            strTempPath = strTempPath & strFolderName
        End If
        If Not Directory.Exists(strTempPath) Then Directory.CreateDirectory(strTempPath)
    End Sub
    ''' <summary>
    ''' Matching is a case-insensitive substring test on process names, with the path and extension
    ''' stripped from the target. For "C:\x\Tutor.EXE" any process whose name contains "tutor"
    ''' counts.
    ''' </summary>
    Private Function isRunning(ByVal strProcessName As String) As Boolean
        Dim pList As Process()
        Dim p As Process
        pList = Process.GetProcesses
        strProcessName = IO.Path.GetFileName(strProcessName)
        strProcessName = IO.Path.GetFileNameWithoutExtension(strProcessName)
        For Each p In pList
            If p.ProcessName.ToLower.Contains(strProcessName.ToLower) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Uses the same substring match as isRunning and returns the main window handle of the first
    ''' matching process, or -1 when none matches.
    ''' </summary>
    Private Function appMainWindowHandle(ByVal strProcessName As String) As Int64
        Dim pList As Process()
        Dim p As Process
        pList = Process.GetProcesses
        strProcessName = IO.Path.GetFileName(strProcessName)
        strProcessName = IO.Path.GetFileNameWithoutExtension(strProcessName)
        For Each p In pList
            If p.ProcessName.ToLower.Contains(strProcessName.ToLower) Then Return p.MainWindowHandle
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Launch order: the copy in the temp folder first, then one beside this launcher, and if
    ''' neither exists the download path runs through the Upgrade button.
    ''' </summary>
    Private Sub btnRunTut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunTut.Click
        Try
            If IO.File.Exists(strTempPath & "\" & IO.Path.GetFileName(exeName)) Then
                Process.Start((strTempPath & "\" & IO.Path.GetFileName(exeName)).Replace("\", IO.Path.DirectorySeparatorChar))
                ' The three-second pause gives the new process time to appear. If the tutor is
                ' then seen running, the launcher exits; otherwise it stays open, minimized in the
                ' temp-folder case.
                System.Threading.Thread.Sleep(3000)
                If isRunning(exeName) Then
                    End
                End If

                Me.WindowState = FormWindowState.Minimized
                Exit Sub
            End If

            If IO.File.Exists(strAppPath & "\" & IO.Path.GetFileName(exeName)) Then
                Process.Start((strAppPath & "\" & IO.Path.GetFileName(exeName)).Replace("\", IO.Path.DirectorySeparatorChar))
                System.Threading.Thread.Sleep(3000)
                If isRunning(exeName) Then
                    End
                End If
            Else
                btnUpgrade.PerformClick()
            End If
        Catch ex As Exception
            setlabeltext(lblStatus, "Error: " & ex.Message, Color.Red, Color.White)

        End Try

    End Sub
    ''' <summary>
    ''' Progress is shown in KB rounded by CInt. For example, 512000 of 1048576 bytes shows "500 of
    ''' 1024 KB, 48%", prefixed by the "File n of m" tag set in downloadAndRun.
    ''' </summary>
    Private Sub DownloadProgress(ByVal sender As System.Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        'Display the current progress on the form  
        lblFileName.Text = lblFileName.Tag & ": " & _
                CInt(e.BytesReceived / 1024).ToString & " of " & CInt(e.TotalBytesToReceive / 1024).ToString & " KB, " & _
                e.ProgressPercentage.ToString & "%"
        lblFileName.Refresh()
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    Private Sub DownloadCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' A cancelled transfer counts as failed as well as one that ended with an error.
        boolDownloadFailed = (e.Error IsNot Nothing OrElse e.Cancelled)
        boolDownloadDone = True
    End Sub
    Private Sub btnUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpgrade.Click
        Try
            downloadAndRun()
        Catch ex As Exception
            setlabeltext(lblStatus, "Error: " & ex.Message, Color.Red, Color.White)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches "&lt;exeName&gt;.txt" into the temp folder and copies it to
    ''' "&lt;exeName&gt;.config". For example, "tutor.exe.txt" becomes "tutor.exe.config", the name
    ''' .NET reads as the configuration file for tutor.exe. Any failure is ignored, so the tutor can
    ''' still run without it.
    ''' </summary>
    Private Sub getConfigFile()
        Dim strTargetPath As String
        Dim strURL As String
        Dim strFilePath As String
        Dim strConfigFilePath As String
        strFilePath = valTutExePath & exeName & ".txt"
        strURL = strGARRERIAPath & strFilePath.Replace("//", "/")
        strFilePath = "\" & IO.Path.GetFileName(exeName & ".txt")
        strFilePath = strTempPath & strFilePath
        strTargetPath = strFilePath.Replace("\\", "\")
        strConfigFilePath = strTargetPath.Replace(".txt", ".config")
        Try
            If garreriaCommon.downLoadFile(strURL, strTargetPath, Nothing, Nothing) Then
                File.Copy(strTargetPath, strConfigFilePath, True)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Refreshes the file list and config, downloads each listed file into the temp folder unless
    ''' an up-to-date copy is already there, then launches the program if its entry succeeded. Both
    ''' getIniFile and getConfigFile run before the list check, so the config fetch is attempted
    ''' even when the list fails.
    ''' </summary>
    Private Sub downloadAndRun()
        If Not boolTempWriteAccess Then
            setlabeltext(lblStatus, "Unable to run upgrade; you do not permission to download the file", Color.Red, Color.White)
            Exit Sub
        End If
        getIniFile()
        getConfigFile()

        If iniFile Is Nothing Then
            setlabeltext(lblStatus, "Unable to run upgrade, required file could not be downloaded; please check your internet connection and try again", Color.Red, Color.White)
            Exit Sub
        End If
        Dim strFileName As String
        Dim strFilePath As String
        Dim strURL As String
        Dim objWebClient As WebClient
        Dim webReq As HttpWebRequest
        Dim webResp As HttpWebResponse
        Dim lngLocalSize As Long
        Dim lngServerSize As Long
        Dim boolDoIt As Boolean
        Dim intDownloadCount As Integer

        boolStop = False
        boolExeDownloaded = False
        If Not boolStop Then
            For intDownloadCount = 0 To iniFile.GetUpperBound(0)
                ' Each line goes through grabIniElement, the same parsing getIniFile uses to set
                ' exeName, so the executable's entry compares equal at the boolExeDownloaded
                ' check.
                strFileName = grabIniElement(iniFile(intDownloadCount))
                lblStatus.Text = "Checking ... " & strFileName
                lblStatus.Refresh()
                strFilePath = "\" & IO.Path.GetFileName(strFileName)
                strFilePath = strTempPath & strFilePath
                strFilePath = strFilePath.Replace("\\", "\")
                strURL = valTutExePath & strFileName
                strURL = strGARRERIAPath & strURL.Replace("//", "/")
                lblFileName.Tag = "File " & (intDownloadCount + 1) & " of " & iniFile.Length.ToString
                lblFileName.Refresh()
                boolDoIt = True
                boolDownloadFailed = False
                ' An existing local file is kept only when its size equals the server's
                ' Content-Length. For example, 52480 bytes locally and 52480 reported means no
                ' download. A failed or timed-out HEAD-less request (one second), or an unknown
                ' length of -1, forces a fresh download.
                If File.Exists(strFilePath) Then
                    Try
                        webReq = HttpWebRequest.Create(New Uri(strURL))
                        webReq.Timeout = 1000
                        webResp = webReq.GetResponse
                        lngServerSize = webResp.ContentLength
                        lngLocalSize = New IO.FileInfo(strFilePath).Length
                        If lngLocalSize = lngServerSize Then boolDoIt = False
                        webResp.Close()
                        webReq = Nothing
                    Catch ex As Exception
                        boolDoIt = True
                        webResp = Nothing
                        webReq = Nothing
                    End Try
                End If
                If boolDoIt Then
                    lblFileName.Visible = True
                    ProgressBar1.Visible = True
                    btnStop.Visible = True
                    btnStop.Focus()
                    objWebClient = New WebClient
                    ' Uses whichever proxy is currently set. When neither is set, it creates the
                    ' default-credential proxy so later files reuse it.
                    If myProxy IsNot Nothing Then
                        objWebClient.Proxy = myProxy
                    ElseIf myWebProxy IsNot Nothing Then
                        objWebClient.Proxy = myWebProxy
                    Else
                        myProxy = New System.Net.WebProxy
                        myProxy.UseDefaultCredentials = True
                        objWebClient.Proxy = myProxy
                    End If
                    AddHandler objWebClient.DownloadProgressChanged, AddressOf DownloadProgress
                    AddHandler objWebClient.DownloadFileCompleted, AddressOf DownloadCompleted
                    Try
                        boolDownloadDone = False
                        objWebClient.DownloadFileAsync(New Uri(strURL), strFilePath)
                        ' The loop pumps window messages so progress events, the completion
                        ' handler and the Stop button keep working while this method waits. It
                        ' exits only once the client is idle and DownloadCompleted has run.
                        While objWebClient.IsBusy OrElse Not boolDownloadDone
                            Application.DoEvents()
                            ' On Stop, the pending transfer is cancelled and the method returns at
                            ' once. No remaining files are processed and nothing is launched; the
                            ' Finally block still disposes the client.
                            If boolStop Then
                                objWebClient.CancelAsync()
                                ProgressBar1.Value = 0
                                lblFileName.Text = ""
                                lblStatus.Text = "Download cancelled"
                                lblFileName.Visible = False
                                ProgressBar1.Visible = False
                                btnStop.Visible = False
                                Exit Sub
                            End If
                        End While
                        If boolDownloadFailed Then MsgBox("Unable to download : " & strFilePath & ".  If the program does not launch, please go to www.mirror-server.example or www.primary-server.example", MsgBoxStyle.Information)
                    Catch ex As Net.WebException
                        MsgBox("Unable to download : " & strFilePath & ".  If the program does not launch, please go to www.mirror-server.example or www.primary-server.example", MsgBoxStyle.Information)
                    Finally
                        objWebClient.Dispose()
                    End Try
                End If
                ' boolDownloadFailed was reset before this file, so a skipped up-to-date
                ' executable also counts as ready to run.
                If strFileName = exeName AndAlso Not boolDownloadFailed Then boolExeDownloaded = True

            Next
            lblStatus.Text = "Executing application.."
            If boolExeDownloaded Then

                Try
                    ' The program is launched from the temp folder. If it is seen running after
                    ' three seconds, the launcher exits; otherwise it minimizes and the status is
                    ' cleared below.
                    Process.Start((strTempPath & "\" & IO.Path.GetFileName(exeName)).Replace("\", IO.Path.DirectorySeparatorChar))
                    System.Threading.Thread.Sleep(3000)
                    If isRunning(exeName) Then
                        End
                    End If
                    Me.WindowState = FormWindowState.Minimized

                Catch ex As Net.WebException
                    MsgBox("Network error: " & ex.Message & " Unable to run the application.  Please try again, or go to tutor-help.example for help", MsgBoxStyle.Information)
                Catch ex As Exception
                    MsgBox("Error: " & ex.Message & " Unable to run the application.  Please try again, or go to tutor-help.example for help", MsgBoxStyle.Information)

                End Try

            Else
                MsgBox("Unable to run the application.  Please try again, or go to tutor-help.example for help", MsgBoxStyle.Information)
            End If

        End If
        lblFileName.Visible = False
        ProgressBar1.Visible = False
        btnStop.Visible = False
        lblStatus.Text = ""

    End Sub

    ''' <summary>
    ''' Reports True only when a GET to the check server answers within three seconds. Any
    ''' exception, including an HTTP error status that GetResponse raises as a WebException, gives
    ''' False.
    ''' </summary>
    Public Function isInternetConnected() As Boolean
        Dim uri As Uri = New Uri("http://www.check-server.example/")
        Dim myWebRequest As System.Net.WebRequest
        Dim myWebResponse As System.Net.WebResponse
        myWebRequest = System.Net.WebRequest.Create(uri)
        myWebRequest.Timeout = 3000
        Try
            myWebResponse = myWebRequest.GetResponse
            myWebResponse.Close()
            myWebRequest = Nothing
            Return True
        Catch ex As Exception
            myWebRequest = Nothing
            Return False
        End Try
    End Function
End Class
