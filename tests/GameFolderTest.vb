Imports System.Collections.Specialized

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A game folder made for one test, My.Settings pointed at it, and the main form that the program
''' starts on it.
''' </summary>
Public MustInherit Class GameFolderTest
    Implements IDisposable

    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "gtlcartools-" & Guid.NewGuid.ToString("N"))
    Protected ReadOnly Game As String = Path.Combine(Root, "GTL")
    Protected Main As frmMain

    Protected Sub New()
        Directory.CreateDirectory(Game)
        File.WriteAllText(Path.Combine(Game, "GTL.exe"), "")
        ' The program reads its art from Application.StartupPath, which is the test host's folder
        ' here, so the art that the build put beside the tests goes there too.
        Dim art As String = Path.Combine(Application.StartupPath, "gfx")
        Directory.CreateDirectory(art)
        For Each tga As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "gfx"))
            File.Copy(tga, Path.Combine(art, Path.GetFileName(tga)), True)
        Next
        GTLCarTools.My.Settings.GamePaths = New StringCollection From {Game, ""}
        GTLCarTools.My.Settings.ignoredFolders = New StringCollection
    End Sub

    ''' <summary>Makes an empty file at a path under the game folder, and returns its full path.</summary>
    Protected Function Touch(ByVal relative As String) As String
        Dim file As String = Path.Combine(Game, relative.Replace("/"c, Path.DirectorySeparatorChar))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "")
        Return file
    End Function

    Protected Sub Start()
        Main = New frmMain
        Main.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>The tree node reached through these node texts from the roots.</summary>
    Protected Function Node(ByVal ParamArray texts() As String) As TreeNode
        Dim nodes As TreeNodeCollection = Main.TreeView1.Nodes
        Dim found As TreeNode = Nothing
        For Each text As String In texts
            found = nodes.Cast(Of TreeNode).Single(Function(n) n.Text = text)
            nodes = found.Nodes
        Next
        Return found
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing Then
            Main.Close()
            Main.Dispose()
        End If
        Directory.Delete(Root, True)
    End Sub
End Class
