' Lets the user edit the screen saver's movie playlist stored in My.Settings.Playlist and save it.
' Load copies the stored entries into lstPlaylist; the add, remove and move handlers change only
' the list box. ApplyChanges, called from OK, writes the list box back into the setting and saves
' it, while Cancel closes without writing, so edits are dropped. Load also shows a warning label
' for each player that My.Application reports as not installed, and sets the form height to fit
' the labels shown.
Imports Microsoft.Win32
Public Class OptionsForm

    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim movie As String

            ' A read failure here is caught below and reported, and the list box keeps whatever
            ' entries were already added.
            For Each movie In My.Settings.Playlist
                lstPlaylist.Items.Add(movie)
            Next

            ' Remove and move need a selected entry, so they are enabled only when the list has
            ' entries, and the first entry is selected. The add and remove handlers repeat this
            ' block after changing the list.
            If lstPlaylist.Items.Count > 0 Then
                btnRemovePlaylistEntry.Enabled = True
                btnMovePlaylistEntryDown.Enabled = True
                btnMovePlaylistEntryUp.Enabled = True
                lstPlaylist.SelectedIndex = 0
            Else
                btnRemovePlaylistEntry.Enabled = False
                btnMovePlaylistEntryDown.Enabled = False
                btnMovePlaylistEntryUp.Enabled = False
            End If
        Catch
            MessageBox.Show("There was a problem reading in the settings for your screen saver.")
        End Try

        If My.Application.IsQTInstalled = False Then
            lblQTWarning.Visible = True
        Else
            lblQTWarning.Visible = False
        End If

        If My.Application.IsWMPInstalled = False Then
            lblWMPWarning.Visible = True
        Else
            lblWMPWarning.Visible = False
        End If

        'If both labels are visible, the layout is as follows:
        'lblQtWarning at 305
        'lblWMPWarning at 360
        'Form height of 445
        'and leave 15 on the bottom, and 9 horizontal padding on the sides
        If lblQTWarning.Visible And lblWMPWarning.Visible Then
            ' The form is 335 high with no warnings. One label adds 50 (385) and two add 110
            ' (445), with the second label 55 below the first.
            lblQTWarning.Top = 305
            lblWMPWarning.Top = 360
            Me.Height = 445

            'If one label if hidden, the layout is as follows:
            'lblQTWarning at 305 (or lblWMPWarning)
            'Form height is 385
        ElseIf lblQTWarning.Visible And lblWMPWarning.Visible = False Then
            lblQTWarning.Top = 305
            Me.Height = 385
        ElseIf lblQTWarning.Visible = False And lblWMPWarning.Visible Then
            ' The WMP label moves up into the QT label's slot so no empty gap is left above it.
            lblWMPWarning.Top = 305
            Me.Height = 385
        Else
            'If neither label is visible, layout is as follows:
            'form height is 335
            'bottom padding is still 15
            lblQTWarning.Visible = False
            lblWMPWarning.Visible = False
            Me.Height = 335
        End If

    End Sub

    Private Sub ApplyChanges()
        Try
            ' Clearing first makes the saved setting match the list box exactly, including
            ' removals and order. Otherwise entries would be appended after the old ones.
            My.Settings.Playlist.Clear()

            Dim movie As String
            For Each movie In lstPlaylist.Items
                My.Settings.Playlist.Add(movie)
            Next

            ' A failure here is reported by this method and not rethrown.
            My.Settings.Save()
        Catch
            MessageBox.Show("There was a problem saving the settings for your screen saver.")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling ApplyChanges, so list box edits are discarded.
        Me.Close()
    End Sub

    Private Sub btnAddPlaylistEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPlaylistEntry.Click

        ' Clearing the name stops the previous choice from prefilling the dialog. FileNames holds
        ' each chosen file, or just one when only one can be picked.
        dlgSelectMovie.FileName = ""

        If dlgSelectMovie.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim file As String
            For Each file In dlgSelectMovie.FileNames
                lstPlaylist.Items.Add(file)
            Next
        End If

        If lstPlaylist.Items.Count > 0 Then
            btnRemovePlaylistEntry.Enabled = True
            btnMovePlaylistEntryDown.Enabled = True
            btnMovePlaylistEntryUp.Enabled = True
            ' After every add, the selection goes back to the first entry, not the new one.
            lstPlaylist.SelectedIndex = 0
        Else
            btnRemovePlaylistEntry.Enabled = False
            btnMovePlaylistEntryDown.Enabled = False
            btnMovePlaylistEntryUp.Enabled = False
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ApplyChanges()
        Catch ex As Exception
            MessageBox.Show("Your settings couldn't be saved.  Make sure that you have a .config file in the same directory as your screensaver.", "Failed to Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The form closes whether or not saving succeeded.
            Me.Close()
        End Try

    End Sub

    Private Sub btnRemovePlaylistEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePlaylistEntry.Click

        If lstPlaylist.SelectedItem Is Nothing Then Exit Sub

        lstPlaylist.Items.RemoveAt(lstPlaylist.SelectedIndex)

        If lstPlaylist.Items.Count > 0 Then
            btnRemovePlaylistEntry.Enabled = True
            btnMovePlaylistEntryDown.Enabled = True
            btnMovePlaylistEntryUp.Enabled = True
            ' The selection moves to the first entry after a removal.
            lstPlaylist.SelectedIndex = 0
        Else
            btnRemovePlaylistEntry.Enabled = False
            btnMovePlaylistEntryDown.Enabled = False
            btnMovePlaylistEntryUp.Enabled = False
        End If

    End Sub

    Private Sub btnMovePlaylistEntryDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovePlaylistEntryDown.Click

        If lstPlaylist.SelectedItem Is Nothing Then Exit Sub

        ' With three entries, index 2 equals Count - 1, so the bottom entry only beeps.
        If lstPlaylist.SelectedIndex = -1 Or lstPlaylist.SelectedIndex >= lstPlaylist.Items.Count - 1 Then
            'The selected entry is the bottom entry in the listbox, so we can't move it down
            'Make a beep to notify the user, else, do nothing
            Beep()
            Exit Sub
        End If

        Dim IndexOfSelectedEntry As Integer = lstPlaylist.SelectedIndex
        Dim SelectedEntry As String = lstPlaylist.SelectedItem
        ' Moving index 0 in A, B, C: removal gives B, C and inserting at 1 gives B, A, C.
        ' Reselecting index 1 lets repeated clicks keep moving the same entry.
        lstPlaylist.Items.RemoveAt(IndexOfSelectedEntry)
        lstPlaylist.Items.Insert(IndexOfSelectedEntry + 1, SelectedEntry)

        lstPlaylist.SelectedIndex = IndexOfSelectedEntry + 1

    End Sub

    Private Sub btnMovePlaylistEntryUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovePlaylistEntryUp.Click

        If lstPlaylist.SelectedItem Is Nothing Then Exit Sub

        If lstPlaylist.SelectedIndex <= 0 Then
            'The selected entry is the top entry in the listbox, so we can't move it up
            'Make a beep to notify the user, else, do nothing
            Beep()
            Exit Sub
        End If

        Dim IndexOfSelectedEntry As Integer = lstPlaylist.SelectedIndex
        Dim SelectedEntry As String = lstPlaylist.SelectedItem
        lstPlaylist.Items.RemoveAt(IndexOfSelectedEntry)
        ' Moving index 2 in A, B, C: removal gives A, B and inserting at 1 gives A, C, B.
        lstPlaylist.Items.Insert(IndexOfSelectedEntry - 1, SelectedEntry)

        lstPlaylist.SelectedIndex = IndexOfSelectedEntry - 1

    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim f As Form = New AboutBox()
        f.ShowDialog()
        ' Dispose is called after the modal dialog returns, because closing a form shown with
        ' ShowDialog does not dispose it.
        f.Dispose()
    End Sub
End Class
