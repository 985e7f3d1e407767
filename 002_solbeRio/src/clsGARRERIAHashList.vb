' String-keyed object map on NameObjectCollectionBase; add and replace both go through BaseSet, so
' each overwrites an existing key, and presence is judged by a non-Nothing value.
Imports System.Collections.Specialized

Public Class clsGARRERIAHashList
	Inherits NameObjectCollectionBase

	Public Sub add(ByVal key As String, ByVal value As Object)
		MyBase.BaseSet(key, value)
	End Sub
	Public Sub replace(ByVal key As String, ByVal value As Object)
		MyBase.BaseSet(key, value)
	End Sub
	Public Function values() As ICollection
		Return (MyBase.BaseGetAllValues)
	End Function
	''' <summary>
	''' A key stored with value Nothing reports False here and in hasKey, the same as a key never
	''' added.
	''' </summary>
	Default Public ReadOnly Property containsKey(ByVal key As String) As Boolean
		Get
			If MyBase.BaseGet(key) IsNot Nothing Then
				Return True
			Else
				Return False
			End If
		End Get
	End Property
	Public Function hasKey(ByVal key As String) As Boolean
		Return containsKey(key)
	End Function
	Public ReadOnly Property item(ByVal key As String) As Object
		Get
			Return MyBase.BaseGet(key)
		End Get
	End Property
	Public Sub Clear()
		MyBase.BaseClear()
	End Sub
End Class
