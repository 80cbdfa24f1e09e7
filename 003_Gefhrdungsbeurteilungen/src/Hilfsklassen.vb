Friend Class IntList

	Dim data As Integer()
	Dim used As Integer

	Public Sub New()
		data = New Integer(15) {} ' Create array with Length = 16
	End Sub

	''' <summary>
	''' Returns the index just written, always the Count before the call; a full buffer doubles, so
	''' 16 slots become 32.
	''' </summary>
	Public Function Add(value As Integer) As Integer
		Dim grown As Integer()
		Dim index As Integer

		' If growth is needed...
		If used = data.Length Then
			' Create a new Array buffer twice as big
			grown = New Integer((used * 2) - 1) {}

			' Copy the Array-elements & replace the old one
			Array.Copy(data, 0, grown, 0, used)
			data = grown

		End If

		' Place new element into the Array
		data(used) = value

		' Increment the element count & return the inserted element's index
		index = used : used = index + 1
		Return index

	End Function

	Public ReadOnly Property Count As Integer
		Get

			' Return the number of stored elements
			Return used

		End Get
	End Property

	''' <summary>
	''' With no elements used is 0, so the result is an empty array of length zero.
	''' </summary>
	Public Function ToArray() As Integer()
		Dim result As Integer()

		' Create a new Array with the right chunk of data
		result = New Integer(used - 1) {}

		' Copy the array into place
		Array.Copy(data, 0, result, 0, used)
		Return result
	End Function

	''' <summary>
	''' Valid indices are 0 to Count - 1; the index is checked only against the buffer length.
	''' </summary>
	Default Public ReadOnly Property Item(index As Integer) As Integer
		Get
			Return data(index)
		End Get
	End Property


End Class

Friend Structure RowEntry
	Public Kind As Gefährdungsbeurteilungen.ZeilenTyp
	Public Label As String
	Public Description As String
End Structure

Friend Structure IndexPair
	Public Start As Integer
	Public [End] As Integer
End Structure

Friend Enum [Step] As Integer

	Idle
	Start
	Middle
	Late
	Final
	Done
	' Tree levels of the hazard window (TreeNode.Level 0 to 5), and no level at all.
	Root = Idle
	Category = Start
	Section = Middle
	Hazard = Late
	Question = Final
	Measure = Done
	None = -1

End Enum

Friend NotInheritable Class TreeNode2

	Friend Code As UShort
	Friend IsMarked As Boolean
	Friend Left, Right As TreeNode2

End Class

Friend NotInheritable Class NodePair
	Friend Head, Tail As TreeNode2

End Class
