Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' This class is an implementation of the 'IComparer' interface.
''' Sorts ListViewItems by one column. With Order set to None, every pair compares equal.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

	Private ColumnToSort As Integer
	Private OrderOfSort As SortOrder
	Private ObjectCompare As CaseInsensitiveComparer

	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()
		' Initialize the column to '0'.
		ColumnToSort = 0
		' Initialize the sort order to 'none'.
		OrderOfSort = SortOrder.None
		' Initialize the CaseInsensitiveComparer object.
		ObjectCompare = New CaseInsensitiveComparer
	End Sub


	''' <summary>
	''' This method is inherited from the 'IComparer' interface.
	''' It compares the two objects passed using a case insensitive comparison.
	''' </summary>
	''' <param name="x">First object to be compared</param>
	''' <param name="y">Second object to be compared</param>
	''' <returns>The result of the comparison. "0" if equal, negative if "x" is less than "y" and positive if "x" is greater than "y"</returns>
	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

		Dim compareResult As Integer

		' Cast the objects to be compared to 'ListViewItem' (type expected)
		Dim listviewX As ListViewItem = CType(x, ListViewItem)
		' x and y must be ListViewItems inside a ListView, and SortColumn must be a valid subitem
		' index for both, or the casts and lookups throw.
		Dim listviewY As ListViewItem = CType(y, ListViewItem)

		' Get the SubItem text for the column to be sorted
		Dim val1 As Object = listviewX.SubItems(ColumnToSort).Text
		Dim val2 As Object = listviewY.SubItems(ColumnToSort).Text

		' If the sort column is right aligned, treat the values as numbers
		If listviewX.ListView.Columns(ColumnToSort).TextAlign = HorizontalAlignment.Right Then

			' It's a numeric column, so treat the data as numbers
			val1 = CInt(Val(val1))
			' Val reads only a leading number, e.g. "12 min" gives 12 and "abc" gives 0.
			val2 = CInt(Val(val2))

			' If the number fails to parse properly, it's probably a non numeric column, so
			' make it do as though it was equal
			If CInt(val1) = 0 Then val1 = 9999
			' Zero, including unparsable text and a real 0, becomes 9999, so those rows sort after
			' smaller values when ascending.
			If CInt(val2) = 0 Then val2 = 9999

		Else

			' It's a column of strings, so we'd normally use a case insensitive comparison, but 
			' if the string is empty, to keep empty values at the bottom, we'll pretend that
			' empty values are a bit higher in the alphabet
			If CStr(val1) = "" Then val1 = "ZZZZ"
			' Empty text becomes "ZZZZ", so it sorts after most text when ascending. Text such as
			' "ZZZZZ" still sorts later.
			If CStr(val2) = "" Then val2 = "ZZZZ"

		End If


		' Compare the two items
		compareResult = ObjectCompare.Compare(val1, val2)

		' Calculate correct return value based on object comparison
		If OrderOfSort = SortOrder.Ascending Then
			' Ascending sort is selected, return normal result of compare operation
			Return compareResult

		ElseIf OrderOfSort = SortOrder.Descending Then
			' Descending sort is selected, return negative result of compare operation
			Return (-compareResult)

		Else
			' Return '0' to indicate they are equal
			Return 0

		End If

	End Function


	''' <summary>
	''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
	''' </summary>
	Public Property SortColumn() As Integer
		Set(ByVal Value As Integer)
			' There is no range check here. A bad column only fails when Compare runs.
			ColumnToSort = Value
		End Set
		Get
			Return ColumnToSort
		End Get
	End Property


	''' <summary>
	''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
	''' </summary>
	Public Property Order() As SortOrder
		Set(ByVal Value As SortOrder)
			OrderOfSort = Value
		End Set
		Get
			Return OrderOfSort
		End Get
	End Property

End Class
