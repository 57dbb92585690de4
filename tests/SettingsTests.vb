Imports System.Collections.Specialized

Public Class SettingsTests
    Inherits GameFolderTest

    ''' <summary>
    ''' One skin, so that once a folder is stored the rebuilt tree has a skin node to reach.
    ''' </summary>
    Public Sub New()
        Touch("GameData/Teams/GT/Ferrari/Skin12/12_blue.car")
    End Sub

    ''' <summary>
    ''' Browse... opens the folder browser, which the next queued answer handles.
    ''' </summary>
    Private Shared Sub PickGTLAndBrowse(ByVal f As Form)
        CType(f, AddModifyGame).cmbGameList.SelectedItem = "GTL"
        DialogAnswers.Press(f, "Browse...")
    End Sub

    <Fact>
    Public Sub AddStoresTheFolderAndTheTreeFollows()
        ' The first set-up: no game has a folder yet.
        GTLCarTools.My.Settings.GamePaths = Nothing
        ' With GamePaths unset, the form is expected to start with an empty tree that is still
        ' shown.
        Start()
        Assert.Equal(0, Main.TreeView1.Nodes.Count)
        Assert.True(Main.TreeView1.Visible)

        Dim listed As String = ""
        Using answers As New DialogAnswers
            ' The answers are queued in the order the dialogs open: settings, the game dialog, the
            ' folder browser, the game dialog again for OK, and settings once more after it has
            ' relisted its games.
            answers.Add("settingsForm", Sub(f) DialogAnswers.Press(f, "Add..."))
            answers.Add("AddModifyGame", AddressOf PickGTLAndBrowse)
            answers.Add("DialogForm", DialogAnswers.Browse(Game))
            answers.Add("AddModifyGame", Sub(f) DialogAnswers.Press(f, "OK"))
            answers.Add("settingsForm", Sub(f)
                                            Dim row As ListViewItem = CType(f, settingsForm).lvGames.Items(0)
                                            listed = row.Text & "=" & row.SubItems(1).Text
                                            DialogAnswers.Press(f, "OK")
                                        End Sub)
            Main.Settingsbtn.PerformClick()
            answers.AssertDone()
        End Using

        Assert.Equal("GTL=" & Game, listed)
        ' The folder lands in the first slot, GTL's, and the second stays empty.
        Assert.Equal({Game, ""}, GTLCarTools.My.Settings.GamePaths.Cast(Of String))
        ' Shown on screen too: a start with no folder must not leave the tree frozen.
        Assert.True(Node("GTL").IsVisible)
        ' Node throws unless each text matches exactly one node, so this line alone checks that
        ' the skin reached the tree.
        Node("GTL", "GameData", "Teams", "GT", "Ferrari", "Skin12\12")
        Main.cmbPresetGame.SelectedItem = "GTL"
        ' No preset files exist, so choosing the game lists none.
        Assert.Equal(0, Main.cmbPresetName.Items.Count)
    End Sub

    <Fact>
    Public Sub AFolderWithoutTheExeIsRefused()
        GTLCarTools.My.Settings.GamePaths = New StringCollection From {"", ""}
        ' A real folder that has no GTL.exe in it.
        Dim noExe As String = Directory.CreateDirectory(Path.Combine(Root, "Other")).FullName
        Start()

        Dim messages As New List(Of String)
        Dim record As Action(Of Form) = Sub(f)
                                            messages.Add(DialogAnswers.MessageText(f))
                                            DialogAnswers.Press(f, "OK")
                                        End Sub
        Using answers As New DialogAnswers
            answers.Add("settingsForm", Sub(f) DialogAnswers.Press(f, "Add..."))
            answers.Add("AddModifyGame", AddressOf PickGTLAndBrowse)
            answers.Add("DialogForm", DialogAnswers.Browse(noExe))
            ' The test expects this sequence: a message for the folder without the exe, the
            ' browser again, cancelled, then a second message when OK is pressed with no folder
            ' taken.
            answers.Add("MessageBoxForm", record)
            answers.Add("DialogForm", Sub(f) DialogAnswers.Press(f, "Cancel"))
            answers.Add("AddModifyGame", Sub(f) DialogAnswers.Press(f, "OK"))
            answers.Add("MessageBoxForm", record)
            answers.Add("AddModifyGame", Sub(f) DialogAnswers.Press(f, "Cancel"))
            answers.Add("settingsForm", Sub(f) DialogAnswers.Press(f, "OK"))
            Main.Settingsbtn.PerformClick()
            answers.AssertDone()
        End Using

        Assert.Equal(2, messages.Count)
        Assert.StartsWith("No GTL.exe", messages(0))
        Assert.Equal("illegal path for the game.", messages(1))
        ' Neither refusal stores a path, and the tree stays empty.
        Assert.Equal({"", ""}, GTLCarTools.My.Settings.GamePaths.Cast(Of String))
        Assert.Equal(0, Main.TreeView1.Nodes.Count)
    End Sub

    <Fact>
    Public Sub RemoveClearsTheFolder()
        Start()
        Dim listedAfter As Integer = -1
        Using answers As New DialogAnswers
            answers.Add("settingsForm", Sub(f)
                                            Dim list As ListView = CType(f, settingsForm).lvGames
                                            ' Remove sets GTL's path to empty, and since ShowGames
                                            ' lists only games with a path, the list is expected
                                            ' to be empty right after.
                                            list.Items.Cast(Of ListViewItem).Single(Function(row) row.Text = "GTL").Selected = True
                                            DialogAnswers.Press(f, "Remove")
                                            listedAfter = list.Items.Count
                                            DialogAnswers.Press(f, "OK")
                                        End Sub)
            Main.Settingsbtn.PerformClick()
            answers.AssertDone()
        End Using

        Assert.Equal(0, listedAfter)
        Assert.Equal({"", ""}, GTLCarTools.My.Settings.GamePaths.Cast(Of String))
        Assert.Equal(0, Main.TreeView1.Nodes.Count)
        ' With no folder left, the preset game list is expected to be empty too.
        Assert.Equal(0, Main.cmbPresetGame.Items.Count)
    End Sub
End Class
