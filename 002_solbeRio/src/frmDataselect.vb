''' <summary>
''' A modal-style chooser that records which dataset the user picked and then hides itself so the
''' caller can read the choice. Loading the form rebuilds a dictionary from each of the three option
''' labels to a file name or an "opensaved" marker. Each picture-box or button handler stores one of
''' those labels in dataSelected, and Cancel stores Nothing. Hiding rather than closing keeps the
''' instance and its public fields readable after the dialog disappears. The open-saved button
''' refuses in demo versions, leaving the form visible.
''' </summary>
Public Class frmDataSelect
    Public cDownloadStudyguide As String = "Download Studyguide Dataset"
    Public cDownloadGARRERIAData As String = "Download Current GARRERIA Dataset"
    Public cOpenSavedData As String = "Open Saved Dataset"
    Public dataSelected As String
    ''' <summary>
    ''' Keys are the three label fields above, so dataSelected can be used directly to look up the
    ''' matching file name.
    ''' </summary>
    Public datasets As Dictionary(Of String, String)
    Private Sub setDefaultDatasets()
        datasets = New Dictionary(Of String, String)
        datasets.Add(cDownloadStudyguide, "studyguidesmall.txtvt")

        datasets.Add(cDownloadGARRERIAData, "stocks.txtvt")

        datasets.Add(cOpenSavedData, "opensaved")
    End Sub

    Private Sub frmDataSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With the control box gone the title-bar close button is removed, so the form is left
        ' through these handlers, each of which sets dataSelected.
        Me.ControlBox = False
        setDefaultDatasets()

    End Sub


    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        ' Nothing is the cancel signal; a caller must check for it before using dataSelected as a
        ' dictionary key.
        dataSelected = Nothing
        Me.Hide()
    End Sub

    Private Sub btnStudyGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStudyGuide.Click
        dataSelected = cDownloadStudyguide
        Me.Hide()
    End Sub

    Private Sub pbStudyguide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbStudyguide.Click
        dataSelected = cDownloadStudyguide
        Me.Hide()
    End Sub

    Private Sub pbGARRERIAData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbGARRERIAData.Click
        dataSelected = cDownloadGARRERIAData
        Me.Hide()
    End Sub

    Private Sub btnCurrentGARRERIAData_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrentGARRERIAData.Click
        dataSelected = cDownloadGARRERIAData
        Me.Hide()
    End Sub

    Private Sub pbOpenSaved_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbOpenSaved.Click
        dataSelected = cOpenSavedData
        Me.Hide()
    End Sub

    Private Sub btnOpenSaved_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenSaved.Click
        ' In demo versions the form stays open and dataSelected keeps whatever value it already
        ' had.
        If boolDemoVersion Then
            myMsgBox("You cannot open a saved dataset in the demo/evaluation versions")
            Exit Sub
        End If

        dataSelected = cOpenSavedData
        Me.Hide()
    End Sub
End Class
