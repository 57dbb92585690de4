''' <summary>
''' Tests saving and loading presets through frmMain's buttons, with DialogAnswers answering the
''' modal dialogs each click opens. Each test starts from three skins made by the fields: Ferrari's
''' Skin12 and Porsche's Skin7 on as .car, and Ferrari's Skin14 off as .xcar. SavePreset and
''' LoadPreset each queue one answer around a button click and then call AssertDone, so a test fails
''' if that dialog never showed or its answer threw. A preset file is expected to hold a three-line
''' header, then one line per skin that is on.
''' </summary>
Public Class PresetTests
    Inherits GameFolderTest

    Private ReadOnly Blue As String = Touch("GameData/Teams/GT/Ferrari/Skin12/12_blue.car")
    Private ReadOnly Red As String = Touch("GameData/Teams/GT/Ferrari/Skin14/14_red.xcar")
    Private ReadOnly White As String = Touch("GameData/Teams/GT/Porsche/Skin7/7_white.car")
    ''' <summary>
    ''' The header's third line names the game the preset belongs to.
    ''' </summary>
    Private ReadOnly Header As String() = {";ObbeZa Car Selector Preset file", "0.8", "GTL"}

    Private Sub SavePreset(ByVal answer As Action(Of Form))
        Using answers As New DialogAnswers
            answers.Add("dlgSavePreset", answer)
            Main.btnSavePreset.PerformClick()
            answers.AssertDone()
        End Using
    End Sub

    ''' <summary>Starts on a preset with these lines, loads it, and returns what the dialog said.</summary>
    Private Function LoadPreset(ByVal dialog As String, ByVal ParamArray lines() As String) As String
        ' Written before Start so that the preset list already offers "Race Night" once the form
        ' is up.
        File.WriteAllLines(Path.Combine(Game, "Race Night.ctpreset"), lines)
        Start()
        Main.cmbPresetName.SelectedItem = "Race Night"
        Dim said As String = Nothing
        Using answers As New DialogAnswers
            answers.Add(dialog, Sub(f)
                                    ' A dlgPresetErrors answer reads its error box; a Mono message
                                    ' box is read through DialogAnswers.MessageText.
                                    said = If(TypeOf f Is dlgPresetErrors, CType(f, dlgPresetErrors).txtErrors.Text, DialogAnswers.MessageText(f))
                                    DialogAnswers.Press(f, "OK")
                                End Sub)
            Main.btnLoadPreset.PerformClick()
            answers.AssertDone()
        End Using
        Return said
    End Function

    Private Function Skin(ByVal car As String, ByVal text As String) As TreeNode
        Return Node("GTL", "GameData", "Teams", "GT", car, text)
    End Function

    <Fact>
    Public Sub SaveAsWritesTheCheckedSkinsAndListsThePreset()
        Start()
        SavePreset(Sub(f) DialogAnswers.Press(f, "Cancel"))
        Assert.Empty(Directory.GetFiles(Game, "*.ctpreset"))

        SavePreset(Sub(f)
                       CType(f, dlgSavePreset).txtPresetName.Text = "Race Night"
                       DialogAnswers.Press(f, "OK")
                   End Sub)

        Dim lines As String() = File.ReadAllLines(Path.Combine(Game, "Race Night.ctpreset"))
        Assert.Equal(Header, lines.Take(3))
        ' Each line is the car folder's path from the game root, then ">" and the skin node text;
        ' Red is off and so absent, and since the order is not fixed the lines are sorted.
        Assert.Equal({"GTL\GameData\Teams\GT\Ferrari>Skin12\12", "GTL\GameData\Teams\GT\Porsche>Skin7\7"}, lines.Skip(3).OrderBy(Function(l) l))
        Assert.Equal({"Race Night"}, Main.cmbPresetName.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub LoadSwitchesOnlyTheListedSkinsOn()
        Dim said As String = LoadPreset("dlgPresetErrors", Header.Concat({"GTL\GameData\Teams\GT\Ferrari>Skin14\14"}).ToArray)

        Assert.Equal("Preset Load Successful, No Errors Found", said)
        Assert.True(File.Exists(Path.ChangeExtension(Red, ".car")))
        Assert.True(File.Exists(Path.ChangeExtension(Blue, ".xcar")))
        Assert.True(File.Exists(Path.ChangeExtension(White, ".xcar")))
        Assert.True(Skin("Ferrari", "Skin14\14").Checked)
        Assert.False(Skin("Ferrari", "Skin12\12").Checked)
        Assert.False(Skin("Porsche", "Skin7\7").Checked)
        Assert.True(Main.TreeView1.Visible)
    End Sub

    <Fact>
    Public Sub LoadListsTheLinesThatNameNoSkin()
        Dim said As String = LoadPreset("dlgPresetErrors", Header.Concat({"GTL\GameData\Teams\GT\Lotus>Skin9\9", "GTL\GameData\Teams\GT\Ferrari>Skin14\14"}).ToArray)

        ' The unknown Lotus line is reported, while the Ferrari line after it is still applied.
        Assert.Equal("Could not enable skin: GTL\GameData\Teams\GT\Lotus>Skin9\9" & vbNewLine, said)
        Assert.True(Skin("Ferrari", "Skin14\14").Checked)
        Assert.True(File.Exists(Path.ChangeExtension(Red, ".car")))
    End Sub

    <Fact>
    Public Sub APresetForAGameNotInTheTreeRenamesNothing()
        ' The header names GTR2, which has no tree, so a message box is expected and no file is
        ' renamed.
        Dim said As String = LoadPreset("MessageBoxForm", ";ObbeZa Car Selector Preset file", "0.8", "GTR2", "GTR2\GameData>Skin1\1")

        Assert.Equal("Could not locate the game which the presets are for.", said)
        Assert.True(File.Exists(Blue) AndAlso File.Exists(Red) AndAlso File.Exists(White))
    End Sub
End Class
