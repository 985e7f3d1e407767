Imports System.Math
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Ionic.Zip
''' <summary>
''' Provides the program's shared state and helpers: parsing "="-delimited lines into the shared
''' security dictionary, a timed login re-check that can switch the program to demo mode, teardown
''' of hidden Excel instances and temp files, and a key=value settings file. clsSECBook handles
''' filings. downloadTxtvt fetches a .txtvt file or reuses the cached copy, and processTxtvt
''' decompresses it into named garreriaSECBook matrices. fillCombo then lists those matrices and
''' displayForm copies the chosen one into a DataGridView, so fillCombo must run first to supply the
''' items displayForm looks up. clsGrdData, clsGrdRow and clsGrdCell hold three-column rows with
''' per-cell back colours, which showGrid pushes into a grid. clsSECDateFile describes one filing
''' and builds its EDGAR index URL and its list label.
''' </summary>
Public Class clsProcessDataContents
    Public contents As String

    ''' <summary>
    ''' Each line is split on "=" and kept only if it has at least three fields and its first field
    ''' is non-empty, does not start with "0" and, after trimming, does not start with "(". The
    ''' first field is the dictionary key, so repeated names update the same clsSecurity.
    ''' auditSecurities runs once, after every line has been applied.
    ''' </summary>
    Public Sub processDataSubString()
        Dim lines() As String = Split(contents, Environment.NewLine)
        Dim upper As Integer = UBound(lines)
        For i As Integer = 0 To upper
            Dim line() As String = Split(lines(i), "=")
            If line.GetUpperBound(0) >= 2 And Not line(0).StartsWith("0") And line(0) <> "" And Not line(0).Trim.StartsWith("(") Then
                If security.ContainsKey(line(0)) = True Then
                    ' The test ignores case, so "header", "HEADER" and "LinkHeader" all go to
                    ' setWebLink, and any other second field goes to setField1.
                    If line(1).ToLower = "Header".ToLower Or line(1).ToLower = "LinkHeader".ToLower Then
                        security(line(0)).setWebLink(line)
                    Else
                        security(line(0)).setField1(line)
                    End If
                Else
                    Dim newSecurity As New clsSecurity
                    newSecurity.secName = line(0)

                    If line(1).ToLower = "Header".ToLower Or line(1).ToLower = "LinkHeader".ToLower Then
                        newSecurity.setWebLink(line)
                    Else
                        newSecurity.setField1(line)
                    End If

                    ' The new entry is added only after its first field is set, so later lines
                    ' with the same name take the ContainsKey branch.
                    security.Add(line(0), newSecurity)
                End If
            End If
        Next
        auditSecurities()
    End Sub
End Class
Module modVTIDX
    Public Const settingsFile As String = "vtSettings.txt"
    Public MySettings As New clsSettings
    Public tempFilePath As String
    Public Const secHTMLRoot As String = "http://www.sec.gov/Archives/edgar/data/"
    Public Const sec_edgar_folder As String = "sec_edgar"
    Public appStartupPath As String
    Public Const garreriaIndexTxtvt As String = "garreriaSECIndex.txtvt"
    Public Const garreriaDataIndexZip As String = "garreriaVTData.zip"

    Public Sub checkLoginStatus(ByVal mainfrm As Form)

        ' The check runs only for a session whose auth string starts with cLoggedIn, as in "Logged
        ' In as " & emailAdd.
        If boolDemoVersion = True OrElse Not strAuthString.StartsWith(cLoggedIn) Then Exit Sub

        Dim tSpan As TimeSpan = Now.Subtract(timeLastChecked)
        ' The server is asked only after at least minutesCheck minutes have passed since
        ' timeLastChecked. With the default of 3, a call at 2.5 minutes returns without doing
        ' anything.
        If tSpan.TotalMinutes >= minutesCheck Then
            Dim returnString As String = ""
            Try
                Dim wb As New renmeVex.renmeVexServiceSoapClient
                ' The three-second timeout keeps the UI thread from blocking for long on a slow
                ' service.
                wb.InnerChannel.OperationTimeout = New TimeSpan(0, 0, 3)
                returnString = wb.loginStatus(emailAdd)
                strAuthString = "Logged In as " & emailAdd
            Catch ex As Exception
                ' A failed or timed-out call counts as still logged in. The trailing "*" on the
                ' auth string marks that the status could not be confirmed.
                returnString = "true"
                strAuthString = "Logged In as " & emailAdd & "*"
            End Try


            ' Any reply other than exactly "true" logs the user out. The program switches to demo
            ' mode and reopens the login dialog on its first tab, with every email box prefilled
            ' and the password boxes cleared.
            If returnString <> "true" Then
                boolDemoVersion = True
                strAuthString = cDemoVersion
                Dim myAuth As New frmAuthenticate
                With myAuth
                    .TabControl1.SelectedIndex = 0
                    .txtEmail.Text = emailAdd
                    .txtPwd.Text = ""
                    .txtEmailCP.Text = emailAdd
                    .txtPwdCP.Text = ""
                    .txtEmailForgot.Text = emailAdd
                    setlabeltext(.lblStatus, "Someone else logged in with your email.  You have been logged out.  Please login again", Color.Red, Color.White)

                    Dim services As Dictionary(Of Form, FormWindowState)
                    Try
                        services = hideOtherWindows(mainfrm)
                    Catch ex As Exception
                        services = Nothing
                    End Try

                    hideOtherWindows(mainfrm)
                    .ShowDialog()
                    enableWindows()
                    ' The dialog may restore the login. The demo-mode notice appears only if the
                    ' flag is still set after the dialog closes.
                    If boolDemoVersion = True Then
                        myMsgBox("Without proper authentication, the application will now run in demo mode")
                    End If

                    Try
                        ' The windows hidden earlier are restored only if hideOtherWindows
                        ' returned their previous states.
                        If services IsNot Nothing Then showOtherWindows(services)
                    Catch ex As Exception
                    End Try
                    mainfrm.BringToFront()
                End With
            End If
        End If
    End Sub

    Public Sub cleanExcelInstances()
        If vList.Count > 0 Then
            'Next, attempt to close all instances of Excel from utility 
            For Each f As frmViewer In vList
                ' The workbook is released through COM interop, and the form's references are
                ' cleared so no managed reference keeps it alive.
                If f.secDisplayBook IsNot Nothing AndAlso Marshal.IsComObject(f.secDisplayBook) Then Marshal.ReleaseComObject(f.secDisplayBook)
                f.cExcel = Nothing
                f.secDisplayBook = Nothing

                If f.mySECExcel IsNot Nothing Then
                    ' Only Excel instances that are not visible are shut down. A visible instance
                    ' is left running, along with any workbooks open in it.
                    If f.mySECExcel.Visible = False Then
                        ' Workbooks are closed from last to first because COM collections are
                        ' 1-based and closing one shifts the indexes of those after it. Each is
                        ' closed without saving, and a failure on one does not stop the others.
                        For j As Integer = f.mySECExcel.Workbooks.Count To 1 Step -1
                            Try
                                f.mySECExcel.Workbooks.Item(j).Close(False)
                            Catch ex As Exception
                            End Try
                        Next
                        Try
                            f.mySECExcel.Application.Quit()
                        Catch ex As Exception
                        End Try
                        Try
                            Marshal.ReleaseComObject(f.mySECExcel)
                        Catch ex As Exception
                        End Try
                        f.mySECExcel = Nothing
                    End If
                End If
            Next
        End If
        ' vList is Nothing after this call, so any later use needs a new list assigned first.
        vList = Nothing


        If myExcel IsNot Nothing Then
            If myExcel.Visible = False Then
                For j As Integer = myExcel.Workbooks.Count To 1 Step -1
                    Try
                        myExcel.Workbooks.Item(j).Close(False)
                    Catch ex As Exception
                    End Try
                Next
                Try
                    myExcel.Application.Quit()
                Catch ex As Exception
                End Try
                Try
                    Marshal.ReleaseComObject(myExcel)
                Catch ex As Exception
                End Try
                myExcel = Nothing
            End If
        End If
        ' Only .xls files in the temp "vt" folder are removed. Cached .txtvt downloads are kept.
        deleteTempFiles("*.xls")

        ' The first collect queues the finalizers of the released COM wrappers, and the wait lets
        ' them run. The second collect then reclaims what those finalizers freed, so the Excel
        ' processes can exit.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' Deletes files matching fileMatch in tempFilePath &amp; "vt\", so tempFilePath must end with
    ''' a separator. A missing folder, or a file that cannot be deleted, is skipped silently.
    ''' </summary>
    Public Sub deleteTempFiles(ByVal fileMatch As String)
        Dim existingFiles() As String
        Try
            existingFiles = Directory.GetFiles(tempFilePath & "vt\", fileMatch)
        Catch ex As Exception
            existingFiles = Nothing
        End Try
        If existingFiles IsNot Nothing Then
            For i As Integer = 0 To existingFiles.GetUpperBound(0)
                Try
                    File.Delete(existingFiles(i))
                Catch ex As Exception
                End Try
            Next
        End If
        existingFiles = Nothing
    End Sub

    Public Sub showAboutVT()
        Dim strVersion, strOther As String

        strVersion = Application.ProductName & Environment.NewLine & "(C) " & Now.Year.ToString & " " & Application.CompanyName

        ' The build date comes from RetrieveLinkerTimestamp run on the running executable.
        strVersion = strVersion & Environment.NewLine & "Build Date: " & RetrieveLinkerTimestamp(Application.ExecutablePath).ToString("yyyy/MM/dd HH:mm:ss")

        strVersion = strVersion & Environment.NewLine & "Version: " & Application.ProductVersion
        strVersion = strVersion & Environment.NewLine & strAuthString

        strOther = strVersion & Environment.NewLine & "Configuration received from " & strGARRERIAPath & Environment.NewLine
        strOther = strOther & Environment.NewLine & "This computer program is protected by copyright law and international treaties. Any reproduction or unauthorized distribution of this program or any portion of it is strictly prohibited"

        frmMessage.Label1.Text = strOther
        frmMessage.ShowDialog()

    End Sub

    Public Const cDemoVersion As String = "Demo Version"
    Public Const cDebugging As String = "Debugging mode"
    Public Const cSystemManager As String = "System Manager Validation"
    Public Const cActivated As String = "Activated Version"
    Public Const cIPValid As String = "IP Validated"
    ''' <summary>
    ''' checkLoginStatus tests this constant with StartsWith, so it must remain a prefix of the
    ''' "Logged In as ..." strings assigned there.
    ''' </summary>
    Public Const cLoggedIn As String = "Logged In"

    ''' <summary>
    ''' checkLoginStatus compares the current time against this to decide whether a server check is
    ''' due.
    ''' </summary>
    Public timeLastChecked As DateTime
    Public emailAdd As String

    Public vList As New List(Of frmViewer)
    Public neededRawValues As List(Of String)

    Public boolCalcAll As Boolean = False
    ''' <summary>
    ''' Minutes between server login checks in checkLoginStatus.
    ''' </summary>
    Public minutesCheck As Integer = 3
End Module

<Serializable()> _
Public Class clsSettings
    Public SplitUpDown As Single = 0.55
    Public SplitTop As Single = 0.33
    Public Split1 As Single = 0.6
    Public Split3 As Single = 0.3
    Public Split2 As Single = 0.15

    Public FontBold As Boolean = True
    Public IEProxy As Boolean = False

    Public ViewText As Boolean = True
    Public ViewInfo As Boolean = True

    Public myEmail As String = ""

    ''' <summary>
    ''' Appends a backslash to appStartupPath only when it does not already end with one, so both
    ''' forms give a single separator before settingsFile.
    ''' </summary>
    Private ReadOnly Property fullFileName() As String
        Get
            Dim settingFile As String = appStartupPath
            If Not settingFile.EndsWith("\") Then settingFile = settingFile & "\"
            settingFile = settingFile & settingsFile

            Return settingFile
        End Get
    End Property
    ''' <summary>
    ''' A missing file returns True and leaves every default in place. Unknown keys and blank lines
    ''' match no case and are ignored. Any exception falls through to the implicit False return, and
    ''' settings read before the failure stay applied.
    ''' </summary>
    Public Function read() As Boolean
        Try
            If File.Exists(fullFileName) Then
                Dim txtStream As TextReader = File.OpenText(fullFileName)
                Dim strTemp As String = txtStream.ReadToEnd
                txtStream.Close()

                Dim lines() As String = Split(strTemp, Environment.NewLine)
                Dim upper As Integer = lines.GetUpperBound(0)
                Dim line() As String

                For i As Integer = 0 To upper
                    ' Only the part after the first "=" is used, so a value that itself contains
                    ' "=" is cut off at its second "=". A known key with no "=" throws, which ends
                    ' parsing.
                    line = lines(i).Split("="c)
                    Select Case line(0)
                        Case "SplitUpDown"
                            SplitUpDown = myToSingle(line(1))
                        Case "SplitTop"
                            SplitTop = myToSingle(line(1))
                        Case "Split1"
                            Split1 = myToSingle(line(1))
                        Case "Split3"
                            Split3 = myToSingle(line(1))
                        Case "Split2"
                            Split2 = myToSingle(line(1))

                        Case "FontBold"
                            ' Any value other than "true", in any case, sets the flag to False.
                            ' This includes the "True" written by save.
                            If line(1).ToLower = "true" Then
                                FontBold = True
                            Else
                                FontBold = False
                            End If
                        Case "IEProxy"
                            If line(1).ToLower = "true" Then
                                IEProxy = True
                            Else
                                IEProxy = False
                            End If

                        Case "ViewText"
                            If line(1).ToLower = "true" Then
                                ViewText = True
                            Else
                                ViewText = False
                            End If
                        Case "ViewInfo"
                            If line(1).ToLower = "true" Then
                                ViewInfo = True
                            Else
                                ViewInfo = False
                            End If
                        Case "Email"
                            myEmail = line(1)
                    End Select
                Next

            End If
            Return True
        Catch ex As Exception
        End Try
    End Function
    Sub save()
        Try
            ' Overwrites the file instead of appending. The write order is not significant,
            ' because read matches each line by its key.
            Dim objWriter As New System.IO.StreamWriter(fullFileName, False)

            ' Splits are written with five decimals in serverCultureInfo so the value text does
            ' not depend on the user's locale.
            objWriter.WriteLine("SplitUpDown=" & SplitUpDown.ToString("#0.00000", serverCultureInfo))
            objWriter.WriteLine("SplitTop=" & SplitTop.ToString("#0.00000", serverCultureInfo))

            objWriter.WriteLine("Split1=" & Split1.ToString("#0.00000", serverCultureInfo))
            objWriter.WriteLine("Split3=" & Split3.ToString("#0.00000", serverCultureInfo))
            objWriter.WriteLine("Split2=" & Split2.ToString("#0.00000", serverCultureInfo))
            objWriter.WriteLine("FontBold=" & FontBold.ToString)
            objWriter.WriteLine("IEProxy=" & IEProxy.ToString)

            objWriter.WriteLine("ViewText=" & ViewText.ToString)
            objWriter.WriteLine("ViewInfo=" & ViewInfo.ToString)
            objWriter.WriteLine("Email=" & myEmail)
            objWriter.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
Public Class clsGrdData
    Public dg As DataGridView
    Public rows As List(Of clsGrdRow)

    ''' <summary>
    ''' Each row must hold three cells, and dg must have at least three columns.
    ''' </summary>
    Public Sub showGrid()
        dg.Rows.Clear()
        ' All rows are added in one call. The guard is needed because Rows.Add rejects a count of
        ' zero.
        If rows.Count > 0 Then dg.Rows.Add(rows.Count)
        For i As Integer = 0 To rows.Count - 1
            For j As Integer = 0 To 2
                dg.Item(j, i).Value = rows(i).cells(j).value
                dg.Rows(i).Cells(j).Style.BackColor = rows(i).cells(j).style.backColor
            Next
        Next
    End Sub

End Class
Public Class clsGrdRow
    ''' <summary>
    ''' The list is built from a three-element array of Nothing, so it starts with Count 3. This
    ''' lets the constructor assign indexes 0 to 2 directly instead of calling Add.
    ''' </summary>
    Public cells As New List(Of clsGrdCell)(New clsGrdCell(2) {})
    Dim clr As Drawing.Color

    Public Sub New()
        For i As Integer = 0 To 2
            cells(i) = New clsGrdCell
        Next
    End Sub
End Class
Public Class clsGrdCell
    Private _value As Object
    Private _cellStyle As New grdCellStyle
    Public Property value() As Object
        Get
            Return _value
        End Get
        Set(ByVal value As Object)
            _value = value
        End Set
    End Property
    Public Property style() As grdCellStyle
        Get
            Return _cellStyle
        End Get
        Set(ByVal value As grdCellStyle)
            _cellStyle = value
        End Set
    End Property
End Class
Public Class grdCellStyle
    ''' <summary>
    ''' Each style takes the current rawColor when it is constructed, so later changes to rawColor
    ''' do not affect existing cells.
    ''' </summary>
    Public backColor As Color = rawColor
End Class


Public Class clsSECBook
    ''' <summary>
    ''' Holds the raw downloaded text. processTxtvt clears it on decompression failure, and
    ''' downloadTxtvt checks it afterwards to detect that failure.
    ''' </summary>
    Private txtvtContents As String
    Private myBooks As Dictionary(Of String, garreriaSECBook)

    Public Function downloadTxtvt(ByVal lbl As Label, ByVal cSelected As clsSECDateFile) As Boolean
        Dim fileForm As String
        Dim tempFileForm As String
        Dim txtvtHTML As String

        ' Adds exactly one backslash between sec_edgar_folder and the file name. The backslashes
        ' are then turned into "/" to form a URL.
        If cSelected.fileName.StartsWith("\") Then
            txtvtHTML = strGARRERIAPath & stV & sec_edgar_folder & filterFileName(cSelected.fileName)
        Else
            txtvtHTML = strGARRERIAPath & stV & sec_edgar_folder & "\" & filterFileName(cSelected.fileName)
        End If
        txtvtHTML = txtvtHTML.Replace("\", "/")
        tempFileForm = tempFilePath & "vt\" & cSelected.localFileName
        tempFileForm = tempFileForm.Replace("/", "\")
        txtvtHTML = txtvtHTML & ".txtvt"
        ' The local cache name is localFileName with ".xls" replaced by ".txtvt", inside
        ' tempFilePath\vt. For example, "a.xls" becomes "a.txtvt".
        fileForm = tempFileForm.Replace(".xls", ".txtvt")

        ' A file already in the cache is reused, and the download is skipped.
        If Not File.Exists(fileForm) Then
            Dim blnDone As Boolean = False
            setlabeltext(lbl, "Downloading file, please wait...", Color.Red, Color.White)
            Try
                ' The first attempt allows 5000 ms and overwrites the target file. If it throws,
                ' downLoadFile is tried as a fallback.
                My.Computer.Network.DownloadFile(txtvtHTML, fileForm, "", "", False, 5000, True)
                blnDone = True
            Catch ex As Exception
            End Try

            If blnDone = False Then
                If downLoadFile(txtvtHTML, fileForm, Nothing, Nothing) = False Then
                    setlabeltext(lbl, "Unable to download the filing; please send an email to support@help.example reporting the problem", Color.Red, Color.Yellow)
                    Return False
                End If
            End If
        End If
        setlabeltext(lbl, "Processing file, please wait...", Color.Red, Color.White)
        txtvtContents = readFile(fileForm)
        If txtvtContents = "" Then
            setlabeltext(lbl, "Unable to process the filing; please send an email to support@help.example reporting the problem", Color.Red, Color.Yellow)
            Return False
        End If
        ' processTxtvt may empty txtvtContents, so it is checked again to report whether parsing
        ' succeeded.
        processTxtvt(lbl)
        If txtvtContents = "" Then Return False
        Return True
    End Function
    Private Sub processTxtvt(ByVal lbl As Label)
        If txtvtContents = "" Then Exit Sub
        ' If decompression fails, decomP is empty, Split returns one empty element, and the loop
        ' below skips it, leaving myBooks empty.
        Dim decomP As String = Decompress(txtvtContents)
        If decomP = "" Then
            setlabeltext(lbl, "Unable to process the filing; please send an email to support@help.example reporting the problem", Color.Red, Color.Yellow)
            txtvtContents = ""
        End If
        Dim mySheets() As String = Split(decomP, Chr(28))
        Dim sheetUpper As Integer = mySheets.GetUpperBound(0)
        Dim curBook As garreriaSECBook
        myBooks = New Dictionary(Of String, garreriaSECBook)

        ' The decompressed text is split on character code 28 into groups of four: sheet name, row
        ' count n, column count m, and cell data. A group with an empty name, or an incomplete
        ' group at the end, is skipped. Sheet names must be unique, because a repeated name makes
        ' Dictionary.Add throw.
        For i As Integer = 0 To sheetUpper Step 4
            curBook = New garreriaSECBook
            If mySheets(i) <> "" Then
                If i + 3 <= sheetUpper Then
                    curBook.n = myToInteger(mySheets(i + 1))
                    curBook.m = myToInteger(mySheets(i + 2))
                    ' Character code 194 is removed from the cell data before the matrix is built.
                    If mySheets(i + 3).Contains(Chr(194)) Then mySheets(i + 3) = mySheets(i + 3).Replace(Chr(194), "")
                    curBook.mtrx = createMatrix(curBook.n, curBook.m, mySheets(i + 3))
                    myBooks.Add(mySheets(i), curBook)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each sheet becomes a combo item. Its label is the dictionary key, and its display text is
    ''' the sheet's cell (1,1). The key is used as display text when that cell is missing or empty.
    ''' The first item is selected.
    ''' </summary>
    Public Sub fillCombo(ByVal cmbForm1 As ComboBox)
        If myBooks IsNot Nothing Then
            If myBooks.Count = 0 Then Exit Sub
            Dim sUpper As Integer = myBooks.Count - 1

            Dim citem As comboBoxItems

            cmbForm1.Items.Clear()
            For i As Integer = 0 To sUpper
                citem = New comboBoxItems
                citem.strLabel = myBooks.Keys(i)
                Try
                    citem.strItem = myBooks.Item(myBooks.Keys(i)).mtrx(1, 1)
                Catch ex As Exception
                    citem.strItem = ""
                End Try
                If citem.strItem = "" Then citem.strItem = myBooks.Keys(i)
                citem.itemData = i
                cmbForm1.Items.Add(citem)
            Next
            If cmbForm1.Items.Count > 0 Then cmbForm1.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Looks up the selected item's strLabel in myBooks, shows the sheet with Excel-style column
    ''' headers and 1-based row numbers, and stores the sheet name in dg.Tag. Any error while
    ''' filling the grid is swallowed and leaves a partly filled grid.
    ''' </summary>
    Public Sub displayForm(ByVal lblStatus1 As Label, ByVal cmbForm1 As ComboBox, ByVal dg As DataGridView)
        Dim sBook As garreriaSECBook
        Dim citem As comboBoxItems

        If myBooks IsNot Nothing Then
            If myBooks.Count = 0 Then Exit Sub
            If cmbForm1.Items Is Nothing Then Exit Sub
            If cmbForm1.Items.Count = 0 Then Exit Sub
            If cmbForm1.SelectedIndex < 0 Then Exit Sub

            setlabeltext(lblStatus1, "Processing, please wait", Color.Red, Color.White)

            citem = CType(cmbForm1.SelectedItem, comboBoxItems)
            If myBooks.ContainsKey(citem.strLabel) Then
                sBook = myBooks.Item(citem.strLabel)
                dg.Columns.Clear()

                For j As Integer = 1 To sBook.m
                    dg.Columns.Add(j.ToString, exlColLetter(j))
                Next

                Try
                    dg.Rows.Add(sBook.n)
                    dg.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
                    For i As Integer = 1 To sBook.n
                        dg.Rows(i - 1).HeaderCell.Value = i.ToString
                        For j As Integer = 1 To sBook.m
                            ' The matrix is read 1-based, so matrix cell (i, j) goes to grid cell
                            ' (j - 1, i - 1).
                            dg.Item(j - 1, i - 1).Value = myToString(sBook.mtrx(i, j))
                        Next
                    Next
                    dg.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
                    dg.Tag = citem.strLabel
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts a "txtvt" folder after the quarter folder and lowercases "QTR". For example,
    ''' "\2010\QTR3\f" becomes "\2010\qtr3\txtvt\f". For each quarter, the lowercase form is checked
    ''' first.
    ''' </summary>
    Private Function filterFileName(ByVal iFile As String) As String
        For i As Integer = 1 To 4
            If iFile.Contains("\qtr" & i.ToString & "\") Then
                iFile = iFile.Replace("\qtr" & i.ToString & "\", "\qtr" & i.ToString & "\txtvt\")
            ElseIf iFile.Contains("\QTR" & i.ToString & "\") Then
                iFile = iFile.Replace("\QTR" & i.ToString & "\", "\qtr" & i.ToString & "\txtvt\")
            End If
        Next
        Return iFile
    End Function
    ''' <summary>
    ''' Column numbers 1 to 26 map to "A" to "Z". Above 26 the result has two letters. For 28,
    ''' Int(27 / 26) + 64 = 65 gives "A" and 27 Mod 26 + 65 = 66 gives "B", so the result is "AB".
    ''' For 52, the result is "AZ".
    ''' </summary>
    Private Function exlColLetter(ByVal colNum As Integer) As String
        If colNum > 26 Then
            Return Chr(CInt(Int((colNum - 1) / 26) + 64)) & Chr(((colNum - 1) Mod 26) + 65)
        Else
            Return Chr(64 + colNum)
        End If
    End Function
End Class
Public Class garreriaSECBook
    Public n, m As Integer
    Public mtrx(,) As String
End Class
Public Class clsSECDateFile
    Public displayDate As String
    Public fileName As String
    Public localFileName As String
    Public accCode As String
    Public CIK As String

    Public ReadOnly Property htmlFileName() As String
        Get
            ' The accession code appears twice: once without dashes as the folder name, and once
            ' unchanged in the index file name. For example, accCode "12-34" gives
            ' ".../1234/12-34-index.htm".
            Return secHTMLRoot & CIK & "/" & accCode.Replace("-", "") & "/" & accCode & "-index.htm"
        End Get
    End Property
    Public Overrides Function ToString() As String
        Dim labeL As String = displayDate
        ' The tests are case-sensitive and independent, so a file name containing several of these
        ' codes gets several suffixes.
        If fileName.Contains("10K") Then labeL = labeL & " 10-K"
        If fileName.Contains("10Q") Then labeL = labeL & " 10-Q"
        If fileName.Contains("20F") Then labeL = labeL & " 20F"
        Return labeL

    End Function
End Class
