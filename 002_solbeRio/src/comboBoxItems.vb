''' <summary>
''' Combo box entry carrying labels and an integer; ToString returns strItem, so lists display that
''' text.
''' </summary>
Public Class comboBoxItems
	Public strItem As String
	Public strDescriptor As String
	Public strLabel As String
	Public itemData As Integer
	Public strExtraLabel As String
	Public strExtraLabel1 As String
	Public strExtraLabel2 As String

	Overrides Function ToString() As String
		Return strItem
	End Function
End Class
