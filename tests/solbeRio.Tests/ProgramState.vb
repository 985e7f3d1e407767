Imports System.IO
Imports System.Reflection

''' <summary>
''' The program's state as its start leaves it once Demo is chosen at the sign-in, with no window
''' open and an empty download folder of the test run's own. Every test class's setup begins with
''' reset, so no test relies on what the classes that ran before it left behind.
''' </summary>
Friend Module ProgramState
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath, "solbeRio.Tests" & Process.GetCurrentProcess.Id) & Path.DirectorySeparatorChar
    Private watchdog As Timer
    Private ReadOnly opened As New Dictionary(Of Form, Date)

    Friend Sub reset()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Dim forms As Object = Global.solbeRio.My.MyProject.Forms
        For Each p As PropertyInfo In forms.GetType.GetProperties.Where(Function(x) GetType(Form).IsAssignableFrom(x.PropertyType))
            p.SetValue(forms, Nothing)
        Next
        fDetails = Nothing : myInfoWindows = Nothing : vList = New List(Of frmViewer) : myExcel = Nothing
        security = Nothing : tickerSecurity = Nothing : myTickers = Nothing : tickerRules = Nothing
        filingTypes = Nothing : contentFilingType = "" : boolCalcAll = False
        myProxy = Nothing : myWebProxy = Nothing

        ' As My.Application's Startup sets them, with no saved settings and the run's own folder,
        ' then the sign-in's Demo button.
        Global.solbeRio.My.MyApplication.setGlobals()
        MySettings = New clsSettings
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        If watchdog Is Nothing Then AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Directory.Delete(folder, True)
        tempFilePath = folder
        Directory.CreateDirectory(tempFilePath & "vt")
        boolDemoVersion = True : strAuthString = "Demo version" : emailAdd = Nothing : timeLastChecked = Nothing

        ' A dialog that no test answers within ten seconds is closed, so it can't hang the run.
        If watchdog IsNot Nothing Then watchdog.Dispose()
        opened.Clear()
        watchdog = New Timer With {.Interval = 1000}
        AddHandler watchdog.Tick, AddressOf closeUnanswered
        watchdog.Start()
    End Sub

    Private Sub closeUnanswered(ByVal sender As Object, ByVal e As EventArgs)
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
        For Each f As Form In opened.Keys.Except(open).ToList
            opened.Remove(f)
        Next
        For Each f As Form In open
            If Not opened.ContainsKey(f) Then opened.Add(f, Now)
            If Now > opened(f).AddSeconds(10) Then
                Console.WriteLine("Closed a dialog that no test answered: " & f.Text)
                f.Close()
            End If
        Next
    End Sub
End Module
