Imports System.Windows.Forms

''' <summary>
''' Lists the saved favourites held by tvManager.Favourites. Every add, edit, copy or delete is
''' saved at once and the list is rebuilt afterwards.
''' </summary>
Friend Class FavouritesForm

	' The main TVManager object
    Dim tvManager As CTVMan

	''' <summary>
	''' Create
	''' </summary>
	Public Sub New(ByVal TVMan As CTVMan)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Store the tv Manager object
		tvManager = TVMan

		' The designer adds no columns, so they are built here. Column 0 holds the description,
		' which is the key used to look favourites up again.
		With lvwFavourites
			.Columns.Clear()
			.Columns.Add("Description", 200, HorizontalAlignment.Left)
			.Columns.Add("Search text", 280, HorizontalAlignment.Left)
		End With

		' Show favourites
		DisplayFavourites()

		' Initialise the toolbar
		EnableToolbarButtons()

	End Sub


	''' <summary>
	''' Based on whether any items are selected in the listview, enable or disable the toolbar buttons
	''' </summary>
	Private Sub EnableToolbarButtons()

		' Edit and Copy act on SelectedItems(0) only, so they are enabled for exactly one
		' selection. Delete handles any number.
		Dim items As Integer = lvwFavourites.SelectedItems.Count
		If items = 0 Then
			tsbEdit.Enabled = False
			tsbDelete.Enabled = False
			tsbCopy.Enabled = False
		ElseIf items = 1 Then
			tsbEdit.Enabled = True
			tsbDelete.Enabled = True
			tsbCopy.Enabled = True
		ElseIf items > 1 Then
			tsbEdit.Enabled = False
			tsbDelete.Enabled = True
			tsbCopy.Enabled = False
		End If

	End Sub


	''' <summary>
	''' List the favourites
	''' </summary>
    Private Sub DisplayFavourites(Optional ByVal SelectFavourite As String = "")

        Dim favourite As CFavourite
        Dim lvitem As ListViewItem

        With lvwFavourites

            ' Clear the listview
            .Items.Clear()

            ' Go through the list of favourites and display them
            For Each favourite In tvManager.Favourites

                ' Add the new item
                lvitem = lvwFavourites.Items.Add(favourite.Description)
                ' The second column shows the search type name, a colon and then the search text.
                lvitem.SubItems.Add(favourite.SearchType.ToString & ": " & favourite.SearchText)

                ' Matching is by description, so every favourite with that description is
                ' selected.
                If favourite.Description = SelectFavourite Then
                    lvitem.Selected = True
                End If

            Next

            ' Sort
            .Sorting = SortOrder.Ascending
            ' With no ListViewItemSorter set, rows sort by item text (the description), so list
            ' order need not match collection order.
            .Sort()

        End With

        ' Inform the user of the number of favourites
        sslblText.Text = "Displaying " & tvManager.Favourites.Count & " favourite" & IIf(tvManager.Favourites.Count = 1, "", "s")

    End Sub


	''' <summary>
	''' Open the favourite form and allow the selected favourite to be edited
	''' </summary>
	Private Sub EditSelectedItem()

		' The selected favourite object is updated in place, so it is saved without being added
		' again.
		Dim favouritesform As FavouriteForm
		Dim favourite As CFavourite

		' Is anything selected?
		If lvwFavourites.SelectedItems.Count = 0 Then Exit Sub

		' Get the favourite data
		favourite = tvManager.Favourites.Item(lvwFavourites.SelectedItems(0).Text)
		' Shown when no favourite has the listed description.
		If favourite Is Nothing Then
			MsgBox("Unable to locate details of favourite '" & lvwFavourites.SelectedItems(0).Text & "'", MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		'Create the form, passing the selected favourite
		favouritesform = New FavouriteForm(tvManager, favourite, False)

		' Show the form
		If favouritesform.ShowDialog(Me) = DialogResult.OK Then

			' Update the favourite using the data from the favourite form
			favouritesform.GetFavourite(favourite)

			' Save favourites
			tvManager.Favourites.SaveFavourites()

			' Re-display favourites - re-select the selected favourite now that it's been altered
			DisplayFavourites(favourite.Description)

		End If
		favouritesform.Dispose()

	End Sub


	''' <summary>
	''' Open the favourite form based on the selected favourite and allow the description to be entered
	''' </summary>
	Private Sub CopySelectedItem()

		' The dialog is opened with Nothing, so OK creates a new favourite. It is filled from the
		' selected one, with the description cleared so a new one must be given.
		Dim favouritesform As FavouriteForm
		Dim favourite As CFavourite

		' Is anything selected?
		If lvwFavourites.SelectedItems.Count = 0 Then Exit Sub

		' Get the favourite data
		favourite = tvManager.Favourites.Item(lvwFavourites.SelectedItems(0).Text)
		If favourite Is Nothing Then
			MsgBox("Unable to locate details of favourite '" & lvwFavourites.SelectedItems(0).Text & "'", MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		'Create the form
		favouritesform = New FavouriteForm(tvManager, Nothing, False)

		' Set the favourite data
		favouritesform.PutFavourite(favourite)

		' Clear the description
		favouritesform.txtDescription.Text = ""

		' Show the form
		If favouritesform.ShowDialog(Me) = DialogResult.OK Then

			' Create new favourite
			favourite = New CFavourite

			' Update the favourite using the data from the favourite form
			favouritesform.GetFavourite(favourite)

			' Add the new favourite
			tvManager.Favourites.Add(favourite, -1)

			' Save favourites
			tvManager.Favourites.SaveFavourites()

			' Re-display favourites - re-select the new favourite
			DisplayFavourites(favourite.Description)

		End If
		favouritesform.Dispose()

	End Sub


	''' <summary>
	''' Delete the selected items
	''' </summary>
	Private Sub DeleteSelectedItems()

		' All removals are made before a single save, and the list is then redisplayed with
		' nothing selected.
		Dim item As ListViewItem

		' Is anything selected?
		If lvwFavourites.SelectedItems.Count = 0 Then Exit Sub

        ' Ask if the user is sure about deleting the selected items
        If MsgBox("Are you sure you want to delete the " & IIf(lvwFavourites.SelectedItems.Count = 1, "selected item", lvwFavourites.SelectedItems.Count & " selected items") & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Remove the selected items from the favourites
            For Each item In lvwFavourites.SelectedItems
                ' The listview is only rebuilt after the loop, so removing favourites here does
                ' not change the selection being iterated.
                tvManager.Favourites.Remove(tvManager.Favourites.Item(item.Text))
            Next

            ' Save favourites
            tvManager.Favourites.SaveFavourites()

            ' Re-display favourites
            DisplayFavourites()

        End If

	End Sub


	''' <summary>
	''' If the user double clicks on a favourite, bring up the edit favourite form
	''' </summary>
	Private Sub lvwFavourites_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwFavourites.DoubleClick

		' Double click edits only when exactly one row is selected, the same rule as the Edit
		' button.
		If lvwFavourites.SelectedItems.Count = 1 Then
			EditSelectedItem()
		End If

	End Sub


	''' <summary>
	''' Change the selected index
	''' </summary>
	Private Sub lvwFavourites_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwFavourites.SelectedIndexChanged

		' Initialise the toolbar
		EnableToolbarButtons()

	End Sub


	''' <summary>
	''' Edit favourite
	''' </summary>
	Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click

		' Edit item that's selected
		EditSelectedItem()

	End Sub


	''' <summary>
	''' Delete favourite
	''' </summary>
	Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click

		' Delete selected items
		DeleteSelectedItems()

	End Sub


	''' <summary>
	''' Add new favourite
	''' </summary>
	Private Sub tsbAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAdd.Click

		' This matches the copy path but starts from an empty dialog.
		Dim favouritesform As FavouriteForm
		Dim favourite As CFavourite

		'Create the form
		favouritesform = New FavouriteForm(tvManager, Nothing, False)

		' Show the form
		If favouritesform.ShowDialog(Me) = DialogResult.OK Then

			' Create new favourite
			favourite = New CFavourite

			' Update the favourite using the data from the favourite form
			favouritesform.GetFavourite(favourite)

			' Add the new favourite
			tvManager.Favourites.Add(favourite, -1)

			' Save favourites
			tvManager.Favourites.SaveFavourites()

			' Re-display favourites - re-select the new favourite
			DisplayFavourites(favourite.Description)

		End If
		favouritesform.Dispose()

	End Sub


	''' <summary>
	''' Closing form
	''' </summary>
	Private Sub FavouritesForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		' Store the window position
		tvManager.StoreWindowPos(Me)

	End Sub


	''' <summary>
	''' Key Pressed
	''' </summary>
	Private Sub FavouritesForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		' KeyPreview is on, so these keys reach the form even while the listview has focus.
		Select Case e.KeyCode

			Case Keys.Escape
				Me.Close()

			Case Keys.Delete
				' This still asks for confirmation and does nothing when nothing is selected.
				DeleteSelectedItems()

			Case Keys.F1
				tvManager.HelpObj.DisplayHelpTopic(CHelp.HelpTopics.organisefavourites)

		End Select

	End Sub


	''' <summary>
	''' Copy favourite
	''' </summary>
	Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click

		CopySelectedItem()

	End Sub


	''' <summary>
	''' The position is restored here and stored again in FormClosing.
	''' </summary>
	Private Sub FavouritesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

		' Recall window position
		tvManager.RecallWindowPos(Me)

	End Sub

End Class
