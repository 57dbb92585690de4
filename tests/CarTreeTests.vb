Imports System.Reflection

Public Class CarTreeTests
    Inherits GameFolderTest

    ''' <summary>
    ''' Field initializers run after GameFolderTest's constructor has made the game folder. A .car
    ''' ending marks a skin that is on and .xcar one that is off, so Ferrari starts with Skin12 on
    ''' and Skin14 off, and Porsche with its one skin on.
    ''' </summary>
    Private ReadOnly Blue As String = Touch("GameData/Teams/GT/Ferrari/Skin12/12_blue.car")
    Private ReadOnly Red As String = Touch("GameData/Teams/GT/Ferrari/Skin14/14_red.xcar")
    Private ReadOnly White As String = Touch("GameData/Teams/GT/Porsche/Skin7/7_white.car")

    ''' <summary>
    ''' With no arguments this is the Ferrari car node itself; given a skin node text such as
    ''' "Skin12\12" it is that skin under Ferrari.
    ''' </summary>
    Private Function Ferrari(ByVal ParamArray below() As String) As TreeNode
        Return Node({"GTL", "GameData", "Teams", "GT", "Ferrari"}.Concat(below).ToArray)
    End Function

    ''' <summary>
    ''' True only when the file has been renamed to the other extension: for Red, 14_red.xcar is
    ''' gone and 14_red.car is present.
    ''' </summary>
    Private Shared Function Switched(ByVal file As String, ByVal extension As String) As Boolean
        Return IO.File.Exists(Path.ChangeExtension(file, extension)) AndAlso Not IO.File.Exists(file)
    End Function

    <Fact>
    Public Sub StartShowsEachGameFolderAsACarTree()
        ' Three skins in a folder straight under the game folder, and a skin folder on the ignore list.
        Touch("Skins/1_a.car")
        Touch("Skins/2_b.car")
        Touch("Skins/3_c.car")
        Touch("GameData/Teams/GT/Ferrari/backup/13_old.car")
        ' Set before Start, since the tree is built as the form starts; the backup folder's
        ' 13_old.car must then give no node, which leaves Ferrari with two.
        GTLCarTools.My.Settings.ignoredFolders.Add("backup")
        Start()

        Assert.Equal({"GTL"}, Main.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"GameData", "Skins"}, Node("GTL").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t))
        ' A skin node's text is its skin folder, a backslash and the number code before the
        ' underscore, so 12_blue.car becomes "Skin12\12".
        Assert.Equal({"Skin12\12", "Skin14\14"}, Ferrari.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t))
        Assert.True(Ferrari("Skin12\12").Checked)
        Assert.False(Ferrari("Skin14\14").Checked)
        ' A parent is expected checked only when every skin below it is on: Ferrari has one of two
        ' off, Porsche has its one on, and GT is off because of Ferrari.
        Assert.False(Ferrari.Checked)
        Assert.True(Node("GTL", "GameData", "Teams", "GT", "Porsche", "Skin7\7").Checked)
        Assert.True(Node("GTL", "GameData", "Teams", "GT", "Porsche").Checked)
        Assert.False(Node("GTL", "GameData", "Teams", "GT").Checked)
        Assert.Equal({"GTL"}, Main.cmbPresetGame.Items.Cast(Of String))
        Assert.Equal("GTL", Main.cmbPresetGame.SelectedItem)
    End Sub

    <Fact>
    Public Sub CheckingSwitchesTheSkinFilesAndTheParentsFollow()
        Start()
        Ferrari.Checked = True
        Assert.True(Switched(Red, ".car"))

        ' Unchecking renames every skin under the car to .xcar, Red back to its starting name
        ' included, and the skin nodes follow.
        Ferrari.Checked = False
        Assert.True(Switched(Blue, ".xcar"))
        Assert.True(File.Exists(Red))
        Assert.False(Ferrari("Skin12\12").Checked)

        Ferrari("Skin12\12").Checked = True
        Assert.True(File.Exists(Blue))
        ' One of two skins on leaves the car unchecked; once the second is on, the car turns
        ' checked, and GT too because Porsche is already on.
        Assert.False(Ferrari.Checked)
        Ferrari("Skin14\14").Checked = True
        Assert.True(Switched(Red, ".car"))
        Assert.True(Ferrari.Checked)
        Assert.True(Node("GTL", "GameData", "Teams", "GT").Checked)
    End Sub

    <Fact>
    Public Sub SwitchingOntoAFileThatExistsThrows()
        ' A second file, 12_blue.xcar, gets its own node; switching it on would rename it onto
        ' 12_blue.car, which already exists.
        Dim twin As String = Touch("GameData/Teams/GT/Ferrari/Skin12/12_blue.xcar")
        Start()

        ' Nodes carry their file's full path in Tag, which tells the twin's node apart from
        ' Blue's.
        Dim off As TreeNode = Ferrari.Nodes.Cast(Of TreeNode).Single(Function(n) n.Tag = twin)
        Dim thrown As Exception = Assert.Throws(Of Exception)(Sub() off.Checked = True)

        Assert.StartsWith("file exists error!", thrown.Message)
        Assert.True(File.Exists(Blue) AndAlso File.Exists(twin))
    End Sub

    <Fact>
    Public Sub SelectingANodeShowsItsIconNameCodeAndModInfo()
        ' A 2 x 1, 32-bit targa icon whose first pixel is half-transparent red.
        File.WriteAllBytes(Blue.Replace(".car", "Icon.tga"), {0, 0, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 2, 0, 1, 0, 32, 40, 0, 0, 255, 128, 0, 255, 0, 255})
        File.WriteAllText(Blue.Replace(".car", "_ctinfo.rtf"), "{\rtf1\ansi Blue notes\par}")
        ' Notes for a whole car sit two folders above the skin file, named after the car folder
        ' with _ctinfo.rtf.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(Blue)), "Ferrari_ctinfo.rtf"), "{\rtf1\ansi Ferrari notes\par}")
        Start()

        Main.TreeView1.SelectedNode = Ferrari("Skin12\12")
        Dim icon As Bitmap = Main.CarNumberPic.Image
        Assert.Equal(New Size(2, 1), icon.Size)
        Assert.Equal(Color.FromArgb(128, 255, 0, 0), icon.GetPixel(0, 0))
        Assert.Equal("Ferrari", Main.lblCarName.Text)
        Assert.Equal("Number Code:", Main.StatNumber.Text)
        Assert.Equal("12", Main.lblCarNumber.Text)
        Assert.Contains("Blue notes", Main.rtfbModInfo.Text)

        ' Skin14 has no icon or notes of its own, so the expected image is 8 x 8 and the notes
        ' shown are the car's.
        Main.TreeView1.SelectedNode = Ferrari("Skin14\14")
        Assert.Equal(New Size(8, 8), Main.CarNumberPic.Image.Size)
        Assert.Equal("14", Main.lblCarNumber.Text)
        Assert.Contains("Ferrari notes", Main.rtfbModInfo.Text)

        Main.TreeView1.SelectedNode = Ferrari()
        Assert.Equal("Ferrari", Main.lblCarName.Text)
        Assert.Equal("Number of Skins:", Main.StatNumber.Text)
        Assert.Equal("2", Main.lblCarNumber.Text)
    End Sub

    <Fact>
    Public Sub ClickingAWebLinkInTheModInfoHandsItToXdgOpen()
        ' An xdg-open first on PATH that logs each argument it is given.
        Dim opened As String = Path.Combine(Root, "opened.log")
        Dim script As String = Path.Combine(Root, "xdg-open")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        File.WriteAllText(opened, "")
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Put first on PATH so this script is the xdg-open that gets found; the Finally restores
        ' PATH for later tests.
        Environment.SetEnvironmentVariable("PATH", Root & Path.PathSeparator & searchPath)
        Try
            Start()
            ' OnLinkClicked is protected, so it is called through reflection to raise LinkClicked
            ' as a click would.
            Dim onLinkClicked As MethodInfo = GetType(RichTextBox).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim web As String = "http://example.org/notes?a=1&b=it's"
            ' Only the web address is expected in the log; the file URI and the bare file name
            ' must not be handed on, and the ampersand and apostrophe must arrive in one unchanged
            ' argument.
            For Each link As String In {"file:///bin/sh", "notes.txt", web}
                onLinkClicked.Invoke(Main.rtfbModInfo, {New LinkClickedEventArgs(link)})
            Next

            ' The log is polled for up to ten seconds, since the launch may finish after the
            ' handler returns.
            Dim deadline As Date = Date.Now.AddSeconds(10)
            While File.ReadAllText(opened) = "" AndAlso Date.Now < deadline
                Threading.Thread.Sleep(50)
            End While
            Assert.Equal(web & vbLf, File.ReadAllText(opened))
            Assert.True(Main.Visible)
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub

    <Fact>
    Public Sub FileStructureScanReportsSkinsThatShareANumberCode()
        Touch("GameData/Teams/GT/Ferrari/Skin7/7_yellow.car")
        Start()

        Main.Advancedbtn.Visible = True
        Main.Advancedbtn.PerformClick()
        Main.btnFileStructScan.PerformClick()

        ' Exactly one log line is expected, and since the two car names may come in either order
        ' the pattern accepts both.
        Dim found As String() = Main.txtLog.Text.Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(1, found.Length)
        Assert.Matches("^ERROR: Cars (Ferrari and Porsche|Porsche and Ferrari) have skin with same numbercode! \(7\)$", found(0))
    End Sub
End Class
