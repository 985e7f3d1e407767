''' <summary>
''' Holds one SEC filer's name, ticker and CIK along with its filings. Each addFileName call adds
''' the file to one list and a clsSECDateFile to another, copying the current CIK, so CIK should be
''' set before files are added. setDates then loads those entries into a combo box.
''' </summary>
Public Class clsSECItem
    Dim _name As String
    Dim _ticker As String
    Dim _CIK As String

    Dim _fileList As List(Of String)
    Dim _dateList As List(Of clsSECDateFile)

    Sub setDates(ByVal cmbDate As System.Windows.Forms.ComboBox)

        cmbDate.Items.Clear()

        ' If no files were added, the box is left empty.
        If _dateList Is Nothing Then
            Exit Sub
        End If

        For Each c As clsSECDateFile In _dateList
            cmbDate.Items.Add(c)
        Next c

        cmbDate.SelectedIndex = 0

    End Sub

    Public Overrides Function ToString() As String
        ' A blank or Nothing ticker shows the name alone, as in "Acme" rather than "Acme (ACM)".
        If _ticker = "" Then
            Return _name
        End If
        Return _name + " (" + _ticker + ")"
    End Function

    Public Property ticker() As String
        Get
            Return _ticker
        End Get
        Set(ByVal Value As String)
            _ticker = Value
        End Set
    End Property

    Public Property secName() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property CIK() As String
        Get
            Return _CIK
        End Get
        Set(ByVal Value As String)
            _CIK = Value
        End Set
    End Property

    Public Sub addFileName(ByVal fName As String, ByVal accCode As String)

        If _fileList Is Nothing Then
            _fileList = New List(Of String)
        End If
        _fileList.Add(fName)

        If _dateList Is Nothing Then
            _dateList = New List(Of clsSECDateFile)
        End If
        Dim c = New clsSECDateFile()
        c.displayDate = parseDate(fName)
        c.fileName = fName
        c.accCode = accCode
        c.CIK = _CIK

        ' Keeps the path from the CIK onward, so "data/123/f.txt" with CIK "123" gives
        ' "123/f.txt". If the CIK is at position 0 or absent, the whole name is kept.
        Dim cikPos As Integer = fName.IndexOf(_CIK)
        If cikPos > 0 Then
            c.localFileName = fName.Substring(cikPos)
        Else
            c.localFileName = fName
        End If

        _dateList.Add(c)

    End Sub

    Private Function parseDate(ByVal fname As String) As String
        Dim retVal As String
        Dim p() As String = Split(fname, "_")
        Try
            'file name looks like: 0001104659-14-065163-index-headers_20140926.txt
            retVal = p(1).Substring(6, 2) + " "
            retVal += MonthName(myToInteger(p(1).Substring(4, 2)), False).ToString() + " "
            retVal += p(1).Substring(0, 4)
        Catch r As Exception
            Return ""
        End Try
        Return retVal
    End Function

End Class
