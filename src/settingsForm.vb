Public Class settingsForm

    Private Sub settingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ShowGames()
    End Sub

    ''' <summary>
    ''' Lists the games that have a folder, with that folder beside the name.
    ''' </summary>
    Private Sub ShowGames()
        lvGames.Items.Clear()
        If My.Settings.GamePaths Is Nothing Then
            Return
        End If
        For i As Integer = 0 To My.Settings.Games.Count - 1
            If Not My.Settings.GamePaths(i) = "" Then
                lvGames.Items.Add(My.Settings.Games(i)).SubItems.Add(My.Settings.GamePaths(i))
            End If
        Next
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim dlg As New AddModifyGame(New GameData)
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' GamePaths is parallel to Games, so the path goes in at the game's index there.
            My.Settings.GamePaths(My.Settings.Games.IndexOf(dlg.GameSettings.GameName)) = dlg.GameSettings.basepath
            My.Settings.Save()
            ShowGames()
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lvGames.SelectedItems.Count > 0 Then
            ' An empty path keeps the lists aligned and offers the game in AddModifyGame again.
            My.Settings.GamePaths(My.Settings.Games.IndexOf(lvGames.SelectedItems(0).Text)) = ""
            My.Settings.Save()
            ShowGames()
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
