Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Sets the globals that the forms read, then signs in before the start screen opens.
        ''' The sign-in dialog ends the program itself (Quit); closed any other way without
        ''' signing in or choosing the demo, the start screen does not open.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            setGlobals()
            frmAuthenticate.ShowDialog()
            e.Cancel = (strAuthString = "")
        End Sub

        ''' <summary>
        ''' The folders, the server paths, the common variables and the saved settings.
        ''' </summary>
        Friend Shared Sub setGlobals()
            tempFilePath = IO.Path.GetTempPath
            IO.Directory.CreateDirectory(tempFilePath & "vt")
            appStartupPath = Global.System.Windows.Forms.Application.StartupPath
            strGARRERIAPath = "http://www.primaryhost.example/"
            stV = "public/modules/valuationTutor/"
            stVText = "public/texts/valuationtutor/valuationtutortext/fsatutortext.htm"
            initializeCommonVariables()
            modVTIDX.MySettings.read()
        End Sub
    End Class
End Namespace
