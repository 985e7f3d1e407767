Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The start of the main program (sign-in, start screen) through My.MyApplication and the forms'
''' own handlers; modal dialogs are answered by a timer that runs inside their message loop.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' The default form instances, shared with the program, so the sign-in that the startup shows
    ''' and the one the timer answers are the same object.
    ''' </summary>
    Private Shared ReadOnly forms As Global.solbeRio.My.MyProject.MyForms = Global.solbeRio.My.MyProject.Forms

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test starts from the Demo state that
        ' reset sets up.
        reset()
    End Sub

    ''' <summary>Runs the application's Startup as My.Application.Run does; True when the start goes on.</summary>
    Private Shared Function runStartup(ByVal app As Global.solbeRio.My.MyApplication) As Boolean
        ' OnStartup is protected on WindowsFormsApplicationBase; invoking it by reflection still
        ' dispatches to MyApplication's override, so the program's own Startup handler runs.
        Dim onStartup As MethodInfo = GetType(WindowsFormsApplicationBase).GetMethod("OnStartup", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' An empty command line is passed; the Boolean that comes back is whether the startup goes
        ' on, False once its handler cancels it.
        Return CBool(onStartup.Invoke(app, {New StartupEventArgs(New ReadOnlyCollection(Of String)(New String() {}))}))
    End Function

    ''' <summary>Starts a timer that runs answer once inside the next modal loop, then calls show.</summary>
    Private Shared Sub answerDialog(ByVal answer As Action, ByVal show As Action)
        ' A Windows Forms timer posts its Tick to the message queue, so the handler runs inside
        ' whatever modal loop show enters, on the same thread.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' Stopped first so answer runs only once, even if answer itself
                                   ' opens another modal loop.
                                   t.Stop()
                                   answer()
                               End Sub
            ' Started before show, since show blocks until the dialog closes and a timer started
            ' afterwards would come too late.
            t.Start()
            show()
        End Using
    End Sub

    ''' <summary>The dialog's text when click(c) shows frmMessage; Nothing when it does not.</summary>
    Private Shared Function messageShownBy(ByVal c As Control) As String
        ' Stays Nothing when the click opens no frmMessage, because answer then exits without
        ' reading anything.
        Dim text As String = Nothing
        answerDialog(Sub()
                         If Not forms.frmMessage.Visible Then Exit Sub
                         text = forms.frmMessage.Label1.Text
                         forms.frmMessage.btnOK.PerformClick()
                     End Sub, Sub() click(c))
        Return text
    End Function

    <Fact>
    Public Sub StartSetsTheGlobalsAndDemoOpensTheStartScreen()
        ' Cleared so that the later check on "Demo version" proves the Demo button set it.
        strAuthString = Nothing
        Dim app As New Global.solbeRio.My.MyApplication
        Dim goesOn As Boolean
        answerDialog(Sub() forms.frmAuthenticate.btnDemo.PerformClick(), Sub() goesOn = runStartup(app))

        Assert.True(goesOn)
        Assert.True(boolDemoVersion)
        Assert.Equal("Demo version", strAuthString)
        Assert.True(IO.Directory.Exists(tempFilePath & "vt"))
        Assert.Equal(Global.System.Windows.Forms.Application.StartupPath, appStartupPath)
        Assert.Equal("http://www.primaryhost.example/public/modules/valuationTutor/", strGARRERIAPath & stV)
        Assert.Equal("http://www.primaryhost.example/public/texts/valuationtutor/valuationtutortext/fsatutortext.htm", strGARRERIAPath & stVText)
        Assert.Equal("en-US", serverCultureInfo.Name)
        ' OnCreateMainForm is the step Run takes after a startup that goes on; calling it alone
        ' checks the main form without entering the message loop.
        GetType(Global.solbeRio.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Assert.IsType(Of frmVTStartup)(app.ApplicationContext.MainForm)
    End Sub

    <Fact>
    Public Sub ClosingTheSignInWithoutAChoiceDoesNotOpenTheStartScreen()
        strAuthString = Nothing
        ' Starts True so that a False can only come from runStartup.
        Dim goesOn As Boolean = True
        answerDialog(Sub() forms.frmAuthenticate.Close(), Sub() goesOn = runStartup(New Global.solbeRio.My.MyApplication))
        Assert.False(goesOn)
    End Sub

    <Fact>
    Public Sub InfoShowsTheAboutText()
        ' The start screen is never shown; click raises the picture box's OnClick directly.
        Dim text As String = messageShownBy(New frmVTStartup().pbInfo)
        Assert.Contains("Build Date: ", text)
        Assert.Contains("Version: " & Global.System.Windows.Forms.Application.ProductVersion, text)
    End Sub

    <Fact>
    Public Sub LegalShowsTheNotice()
        Dim text As String = messageShownBy(New frmVTStartup().pbLegal)
        Assert.Contains("Use of this program is restricted by the terms and conditions at http://www.valuation-tutor.example/agreement.htm", text)
    End Sub
End Class
