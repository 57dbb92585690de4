' Lists the car skins found under each configured game folder as a checkbox tree, and turns skins
' on or off by renaming their files between .car and .xcar. UpdateTreeList walks the game folders
' through GetNode2 and its helpers, which rely on IsIgnoredFolder and DoesbranchHaveCars to decide
' which folders appear. Car leaves keep their file path in Tag and their number code in Name.
' TreeView1_AfterCheck cascades check changes down to children and up to parents and renames files
' through DoTheSwitch, while the Ready field controls the downward cascade. Presets save the
' checked leaves as text lines and replay them by unchecking a whole game, then checking each
' listed skin.
Imports Paloma
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Ready gates the push of a check state down to child nodes in TreeView1_AfterCheck. It is set
    ''' True at the end of a full tree build. It is briefly cleared while a parent's box is updated,
    ''' so that change does not cascade back down over the siblings.
    ''' </summary>
    Private Ready As Boolean = False
    Private MultiSelect As Boolean = False
    ''' <summary>
    ''' When False, a child that ends up unchecked also unchecks its parent in TreeView1_AfterCheck.
    ''' </summary>
    Private MultiBranch As Boolean = False

    ''' <summary>
    ''' Shows a folder picker that opens at the saved install path and keeps asking until the chosen
    ''' folder holds GTR2.exe or GTL.exe, depending on GTR2. Cancel clears TreeView1 and returns
    ''' Nothing. On success the folder goes into the matching setting, settings are saved, and the
    ''' folder is returned.
    ''' </summary>
    Private Function AskExePath(Optional ByVal GTR2 As Boolean = False) As String
        Dim errString As String, fileName As String
        Dim file_exist_and_okay As Boolean = False
        Dim SelectPath As New FolderBrowserDialog

        If GTR2 Then
            fileName = "GTR2.exe"
            errString = "illegal GTR2 Path, Select again, or press cancel"
            SelectPath.SelectedPath = My.Settings.GTR2InstallPath
        Else
            fileName = "GTL.exe"
            errString = "illegal GTL Path, Select again, or press cancel"
            SelectPath.SelectedPath = My.Settings.GTLInstallPath
        End If

        ' looping and asking for the gamepath here

        Do While (file_exist_and_okay = False)
            ' Any dialog result other than OK counts as cancel and ends the loop at once.
            If SelectPath.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Else
                TreeView1.Nodes.Clear()
                Return Nothing
            End If

            'NOTE: the file.exists below won't work if you don't have a gtl.exe on the folder
            'even if there is a GTL.EXE.disabled

            If File.Exists(SelectPath.SelectedPath & Path.DirectorySeparatorChar & fileName) = True Then
                file_exist_and_okay = True
            Else
                MessageBox.Show(errString)
            End If
        Loop

        If GTR2 Then
            My.Settings.GTR2InstallPath = SelectPath.SelectedPath
        Else
            My.Settings.GTLInstallPath = SelectPath.SelectedPath
        End If
        My.Settings.Save()

        Return SelectPath.SelectedPath

    End Function

    ''' <summary>
    ''' Rebuilds the tree and the game combo from the parallel My.Settings.Games and GamePaths
    ''' lists, which share indexes, so GamePaths needs at least as many entries as Games. The view
    ''' is hidden and frozen during the rebuild. Ready is set True only at the end of a full build;
    ''' the early return leaves it as it was.
    ''' </summary>
    Private Sub UpdateTreeList()
        TreeView1.Nodes.Clear()
        TreeView1.Visible = False
        TreeView1.BeginUpdate()

        Dim c As Integer = 0

        ' With no stored paths there is nothing to list: the view is restored empty and the game
        ' combo is left untouched.
        If My.Settings.GamePaths Is Nothing Then
            TreeView1.EndUpdate()
            TreeView1.Visible = True
            Return
        End If

        ' check for given paths are still existing
        For c = 0 To My.Settings.Games.Count - 1
            ' A game whose folder has disappeared loses its stored path, and settings are saved at
            ' once, so the game drops out of both the tree and the preset combo filled below.
            If Not My.Settings.GamePaths(c) = "" Then
                If Not Directory.Exists(My.Settings.GamePaths(c)) Then
                    ' path doesn't exist, let's clear the path for that game
                    My.Settings.GamePaths(c) = ""
                    My.Settings.Save()
                End If
            End If
        Next

        ' The combo and the tree roots get the same game names in the same order. getNodePath,
        ' getPathToSelectedBranch and the preset code identify root nodes by comparing this text
        ' with Games.
        cmbPresetGame.Items.Clear()
        For c = 0 To My.Settings.Games.Count - 1
            If Not My.Settings.GamePaths(c) = "" Then
                cmbPresetGame.Items.Add(My.Settings.Games(c))
                TreeView1.Nodes.Add(My.Settings.Games(c))
                ' Each game's root node gets the car-holding folders under its game folder as
                ' children. The root itself gets no Tag here and no check state.
                TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.AddRange(GetNode2(My.Settings.GamePaths(c)))
            End If
        Next

        TreeView1.EndUpdate()
        TreeView1.Visible = True
        Ready = True
    End Sub

    Private Sub SelectGTLPathButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectGTLPathButton.Click

        ' AskExePath already stores the chosen folder in settings, so nothing more is done with
        ' the returned path here.
        Dim path As String = AskExePath()
        If path Is Nothing Then Return

    End Sub

    ''' <summary>
    ''' Clears TreeView1, then adds to puu one node for each immediate subfolder of basePolku whose
    ''' branch holds car files, each filled by GetNode2. A folder node starts checked only when
    ''' every child is checked, so one disabled skin leaves it unchecked.
    ''' </summary>
    Private Sub AddFoldersToTree(ByVal basePolku As String, ByRef puu As TreeView)

        TreeView1.Nodes.Clear()
        Dim allFolders As String() = Directory.GetDirectories(basePolku)

        Dim newNode As TreeNode, s As String
        For Each s In allFolders
            ' Keeps only the folder name after the last backslash; it is joined back onto
            ' basePolku for the tests below.
            s = s.Substring(s.LastIndexOf("\") + 1)

            If DoesbranchHaveCars(basePolku & "\" & s) Then
                newNode = New TreeNode(s)
                newNode.Nodes.AddRange(GetNode2(basePolku & "\" & s))

                If newNode.Nodes.Count > 0 Then
                    Dim flag As Boolean = True

                    For Each treenode As TreeNode In newNode.Nodes
                        If Not treenode.Checked Then
                            flag = False
                            Exit For
                        End If
                    Next

                    newNode.Checked = flag
                End If

                puu.Nodes.Add(newNode)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the part of the file name before its first underscore, the number code. Example:
    ''' "C:\GTL\Teams\550\550_a.car" gives "550". Throws filenameError when the whole path has no
    ''' separator or no underscore.
    ''' </summary>
    Private Function GetNumberCode(ByVal filename As String) As String

        If filename.IndexOf(Path.DirectorySeparatorChar) < 0 Then
            Throw New filenameError(filename, "Problem when trying to resolve NumberCode: no back slashes")
        End If

        If filename.IndexOf("_") < 0 Then
            Throw New filenameError(filename, "Problem when trying to resolve NumberCode: no underscores")
        End If

        filename = filename.Substring(filename.LastIndexOf(Path.DirectorySeparatorChar) + 1)
        ' If the underscore found above lies only in a folder name, IndexOf returns -1 here and
        ' Substring throws. GetCarNodes catches any exception and falls back.
        filename = filename.Substring(0, filename.IndexOf("_"))

        Return filename
    End Function

    ''' <summary>
    ''' Flattens the car files of every non-ignored immediate subfolder into one array of leaves, so
    ''' that level of folders gets no nodes of its own. The array is sized by CarCountInNextLevel,
    ''' which counts the same files GetCarNodes returns, so each slot is filled exactly once.
    ''' </summary>
    Private Function GetSubCarNodes(ByVal basepolku As String) As TreeNode()

        Dim alifolders() As String = Directory.GetDirectories(basepolku)
        Dim autoCount As Integer = CarCountInNextLevel(basepolku)
        Dim autoNodes(0) As TreeNode

        Dim tempAutoNodes() As TreeNode

        Dim autoNodesIndex As Integer
        Dim tempAutoNodesIndex As Integer

        autoNodesIndex = 0
        tempAutoNodesIndex = 0

        Dim temp As String
        ' With no cars one level down, the one-slot array from the declaration is returned with
        ' its slot empty. GetNode2 calls this only after DoesSubFoldersHaveCars found cars, so
        ' autoCount is at least 1 there.
        If autoCount > 0 Then
            ReDim autoNodes(autoCount - 1)
            For Each temp In alifolders
                If Not IsIgnoredFolder(temp.Substring(temp.LastIndexOf(Path.DirectorySeparatorChar) + 1)) Then
                    tempAutoNodes = GetCarNodes(temp)
                    For tempAutoNodesIndex = 0 To tempAutoNodes.GetUpperBound(0)
                        autoNodes(autoNodesIndex) = tempAutoNodes(tempAutoNodesIndex)
                        autoNodesIndex += 1
                    Next
                End If
            Next
        End If

        Return autoNodes
    End Function

    ''' <summary>
    ''' Builds one leaf for each .car file (checked) and each .xcar file (unchecked) lying directly
    ''' in basepolku, enabled files first. A leaf's Text is its containing folder plus the number
    ''' code, its Name is the number code, and its Tag is the full file path used by DoTheSwitch and
    ''' by the icon and info lookups.
    ''' </summary>
    Private Function GetCarNodes(ByVal basepolku As String) As TreeNode()

        Dim alifiles() As String = Directory.GetFiles(basepolku, "*.car")
        Dim alidisfiles() As String = Directory.GetFiles(basepolku, "*.xcar")
        Dim alicnt As Integer = alifiles.Length + alidisfiles.Length
        Dim alifoldername As String = ""

        Dim b As Integer = 0
        ' alicnt can be 0, which gives a zero-length array and no leaves.
        Dim CarNodes(alicnt - 1) As TreeNode
        Dim carFileName As String = ""

        For Each temp2 As String In alifiles
            alifoldername = temp2.Substring(0, temp2.LastIndexOf(Path.DirectorySeparatorChar))
            alifoldername = alifoldername.Substring(alifoldername.LastIndexOf(Path.DirectorySeparatorChar) + 1)

            ' Without a usable number code, the leaf falls back to the full path minus its
            ' extension, so Text and Name then hold a whole path. Example:
            ' "C:\GTL\Teams\550\550a.car" gives "C:\GTL\Teams\550\550a".
            Try
                carFileName = GetNumberCode(temp2)
            Catch ex As Exception
                carFileName = temp2.Substring(0, temp2.Length - ".car".Length)
            End Try

            CarNodes(b) = New TreeNode(alifoldername & "\" & carFileName)
            CarNodes(b).Name = carFileName
            ' The check state mirrors the extension (.car means enabled). It must stay in step
            ' with the file name, because DoTheSwitch renames based on the check state.
            CarNodes(b).Checked = True
            CarNodes(b).Tag = temp2

            b += 1
        Next
        For Each temp2 As String In alidisfiles
            alifoldername = temp2.Substring(0, temp2.LastIndexOf(Path.DirectorySeparatorChar))
            alifoldername = alifoldername.Substring(alifoldername.LastIndexOf(Path.DirectorySeparatorChar) + 1)

            Try
                carFileName = GetNumberCode(temp2)
            Catch ex As Exception
                carFileName = temp2.Substring(0, temp2.Length - ".xcar".Length)
            End Try

            CarNodes(b) = New TreeNode(alifoldername & "\" & carFileName)
            CarNodes(b).Name = carFileName
            CarNodes(b).Checked = False
            CarNodes(b).Tag = temp2

            b += 1
        Next

        Return CarNodes
    End Function

    ''' <summary>
    ''' Makes two passes over the subfolders. The first counts the branches with cars so the array
    ''' has exactly that size; the second builds a node for each, filled by GetNode2. Both passes
    ''' must apply the same test, or the count and the fill would disagree.
    ''' </summary>
    Private Function GetFolderNodes(ByVal basepolku As String) As TreeNode()
        Dim alifolders() As String = Directory.GetDirectories(basepolku)
        Dim i As Integer = 0

        For Each temp As String In alifolders
            temp = temp.Substring(temp.LastIndexOf("\") + 1)

            If DoesbranchHaveCars(basepolku & "\" & temp) Then
                i += 1
            End If
        Next

        Dim count As Integer = i
        Dim nodes(count - 1) As TreeNode
        i = 0

        For Each temp As String In alifolders
            temp = temp.Substring(temp.LastIndexOf("\") + 1)

            If DoesbranchHaveCars(basepolku & "\" & temp) Then

                nodes(i) = New TreeNode(temp)
                nodes(i).Nodes.AddRange(GetNode2(basepolku & "\" & temp))

                i += 1
            End If
        Next

        Return nodes

    End Function

    ''' <summary>
    ''' Recursive core of the tree build. For each subfolder whose branch holds cars it makes a
    ''' folder node. If that folder's immediate subfolders hold car files, those files are shown
    ''' flattened by GetSubCarNodes; otherwise GetNode2 descends one more level. Example:
    ''' Teams\Ferrari\550\550_a.car gives Teams, then Ferrari, then leaf "550\550".
    ''' </summary>
    Private Function GetNode2(ByVal basepolku As String) As TreeNode()

        Dim alifolders() As String = Directory.GetDirectories(basepolku)

        Dim count1 As Integer = 0
        'find out how many folders and subfolders have cars
        For Each temp As String In alifolders
            temp = temp.Substring(temp.LastIndexOf(Path.DirectorySeparatorChar) + 1)

            If DoesbranchHaveCars(basepolku & Path.DirectorySeparatorChar & temp) Then
                count1 += 1
            End If
        Next


        Dim count3 As Integer = 0
        ' count1 from the first pass sizes this array, so the second pass must select folders with
        ' the same DoesbranchHaveCars test.
        Dim folderNodes(count1 - 1) As TreeNode


        ' adding the cars from the next level under GameData/Teams
        For Each temp As String In alifolders
            temp = temp.Substring(temp.LastIndexOf(Path.DirectorySeparatorChar) + 1)

            If DoesbranchHaveCars(basepolku & Path.DirectorySeparatorChar & temp) Then

                folderNodes(count3) = New TreeNode(temp)
                Dim temp2() As TreeNode

                If DoesSubFoldersHaveCars(basepolku & Path.DirectorySeparatorChar & temp) Then
                    ' Add Car Directly in this level, not going further in
                    temp2 = GetSubCarNodes(basepolku & Path.DirectorySeparatorChar & temp)
                Else
                    ' Get Cars Below too
                    temp2 = GetNode2(basepolku & Path.DirectorySeparatorChar & temp)
                End If

                If Not temp2 Is Nothing Then
                    folderNodes(count3).Nodes.AddRange(temp2)
                    count3 += 1
                End If

            End If
        Next

        ' A folder node is checked only when every one of its children is checked; a single
        ' disabled skin below it leaves it unchecked.
        For count3 = 0 To folderNodes.GetUpperBound(0)
            If folderNodes(count3).Nodes.Count > 0 Then
                Dim flag As Boolean = True

                For Each treenode As TreeNode In folderNodes(count3).Nodes
                    If Not treenode.Checked Then
                        flag = False

                        Exit For
                    End If
                Next

                folderNodes(count3).Checked = flag
            End If
        Next

        Return folderNodes

    End Function

    ''' <summary>
    ''' Builds a subtree in which a folder with no subfolders becomes the car node itself, with Tag
    ''' set to its first car file. Such a bottom folder must hold only .car or only .xcar files;
    ''' none at all, or a mix, throws. Higher folders keep only children whose branches hold cars,
    ''' and are checked when all those children are.
    ''' </summary>
    Private Function GetNode(ByVal basepolku As String) As TreeNode

        Dim rootname As String = basepolku.Substring(basepolku.LastIndexOf("\") + 1)
        Dim rootNode As New TreeNode(rootname)

        Dim listakansiot() As String
        listakansiot = Directory.GetDirectories(basepolku)

        If (listakansiot.Length < 1) Then   'wvay down in the bottem
            Dim listacars() As String
            Dim carEnabled As Boolean = True
            listacars = Directory.GetFiles(basepolku, "*.car")
            Dim listadisabledcars() As String
            listadisabledcars = Directory.GetFiles(basepolku, "*.xcar")

            If listacars.Length < 1 And listadisabledcars.Length < 1 Then
                Throw New Exception("No Car File At All at " & basepolku)
            End If

            If listacars.Length > 0 And listadisabledcars.Length > 0 Then
                Throw New Exception("Car enabled and disabled at " & basepolku)
            End If

            If listacars.Length > 0 Then
                rootNode.Tag = listacars(0)
                carEnabled = True
            ElseIf listadisabledcars.Length > 0 Then
                rootNode.Tag = listadisabledcars(0)
                carEnabled = False
            End If

            rootNode.Checked = carEnabled
        Else
            ' Let's check if listakoki have cars in them, then we can add them in tree.
            Dim flag As Boolean

            For Each temp As String In listakansiot
                temp = temp.Substring(temp.LastIndexOf("\") + 1)

                If DoesbranchHaveCars(basepolku & "\" & temp) = True Then
                    ' adding folder to tree
                    rootNode.Nodes.Add(GetNode(basepolku & "\" & temp))
                End If
            Next

            If rootNode.Nodes.Count > 0 Then
                flag = True

                For Each temp As TreeNode In rootNode.Nodes
                    If Not temp.Checked Then
                        flag = False
                        Exit For
                    End If
                Next

                rootNode.Checked = flag
            End If

        End If

        Return rootNode

    End Function

    ''' <summary>
    ''' Counts the .car and .xcar files lying directly in each non-ignored immediate subfolder, not
    ''' deeper. Example: subfolder A with 2 .car and 1 .xcar, plus an ignored B with 3 .car, gives
    ''' 3. This must match what GetCarNodes returns for those folders.
    ''' </summary>
    Private Function CarCountInNextLevel(ByVal basepolku As String) As Integer

        Dim listafolders1() As String = Directory.GetDirectories(basepolku)
        Dim count As Integer = 0

        For Each temp As String In listafolders1
            If Not IsIgnoredFolder(temp.Substring(temp.LastIndexOf(Path.DirectorySeparatorChar) + 1)) Then
                temp = temp.Substring(temp.LastIndexOf(Path.DirectorySeparatorChar) + 1)
                count += Directory.GetFiles(basepolku & Path.DirectorySeparatorChar & temp, "*.xcar").Length
                count += Directory.GetFiles(basepolku & Path.DirectorySeparatorChar & temp, "*.car").Length

            End If
        Next

        Return count

    End Function

    ''' <summary>
    ''' True when basepolku itself is not ignored and at least one non-ignored immediate subfolder
    ''' has a .car or .xcar file directly in it. Files deeper down, or in basepolku itself, do not
    ''' count. GetNode2 uses this to choose between flattening and descending.
    ''' </summary>
    Private Function DoesSubFoldersHaveCars(ByVal basepolku As String) As Boolean

        If IsIgnoredFolder(basepolku.Substring(basepolku.LastIndexOf(Path.DirectorySeparatorChar) + 1)) Then
            Return False
        End If

        Dim alifolders() As String = Directory.GetDirectories(basepolku)
        Dim tempFlag As Boolean = False
        Dim a1, a2 As Integer

        For Each aFolder As String In alifolders

            If Not IsIgnoredFolder(aFolder.Substring(aFolder.LastIndexOf(Path.DirectorySeparatorChar) + 1)) Then
                a2 = Directory.GetFiles(aFolder, "*.xcar").Length
                a1 = Directory.GetFiles(aFolder, "*.car").Length

                If (a2 > 0) Or (a1 > 0) Then
                    tempFlag = True
                    Exit For

                End If
            End If
        Next
        Return tempFlag

    End Function

    ''' <summary>
    ''' Tests a bare folder name, lower-cased first, against the ignoredFolders setting; callers
    ''' strip the path before calling.
    ''' </summary>
    Private Function IsIgnoredFolder(ByVal foldername As String) As Boolean

        IsIgnoredFolder = My.Settings.ignoredFolders.Contains(foldername.ToLower)
    End Function

    ''' <summary>
    ''' Recursive: true when the folder holds car files itself or any subfolder at any depth does,
    ''' stopping at the first hit. An ignored folder name ends its branch. Example: with "old"
    ''' ignored, Teams\old\x.car does not make Teams true unless another subfolder has cars.
    ''' </summary>
    Private Function DoesbranchHaveCars(ByVal basepolku As String) As Boolean

        If IsIgnoredFolder(basepolku.Substring(basepolku.LastIndexOf(Path.DirectorySeparatorChar) + 1)) Then
            Return False
        End If

        Dim i, j As Integer
        Dim listafolders() As String

        i = Directory.GetFiles(basepolku, "*.xcar").Length
        j = Directory.GetFiles(basepolku, "*.car").Length
        listafolders = Directory.GetDirectories(basepolku)


        DoesbranchHaveCars = False
        If (i > 0) Or (j > 0) Then
            DoesbranchHaveCars = True
        Else
            If listafolders.Length < 1 Then
                DoesbranchHaveCars = False
            Else
                For Each temp As String In listafolders
                    If DoesbranchHaveCars(temp) Then
                        DoesbranchHaveCars = True
                        Exit For
                    End If
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' Renames a car file so its extension matches the node's check state (checked gives .car,
    ''' unchecked gives .xcar) and points Tag at the new path. It must only run when the state
    ''' differs from the current extension; otherwise the new name equals the old one, already
    ''' exists, and the exception below is thrown.
    ''' </summary>
    Private Sub DoTheSwitch(ByRef node As TreeNode)
        Dim aliOldFile As String
        Dim aliNewFile As String
        Dim aliChecked As Boolean

        aliChecked = node.Checked
        aliOldFile = node.Tag

        If aliChecked = False Then
            ' Only the text after the last dot is replaced: "...\550_a.car" on an unchecked node
            ' becomes "...\550_a.xcar".
            aliNewFile = aliOldFile.Substring(0, aliOldFile.LastIndexOf(".")) & ".xcar"
        Else
            aliNewFile = aliOldFile.Substring(0, aliOldFile.LastIndexOf(".")) & ".car"
        End If

        ' If a file with the target name already exists, the method throws before File.Move, so
        ' the file on disk is left untouched.
        If File.Exists(aliNewFile) = True Then
            Throw New Exception("file exists error!" & vbNewLine & _
                "- Node: " & node.Text & vbNewLine & _
                "- Node State: " & node.Checked & _
                "- Filename which exists: " & aliNewFile & vbNewLine)
        End If

        File.Move(aliOldFile, aliNewFile)
        ' Tag must follow the rename, because later switches, preset loading and the info lookups
        ' all read the file path from it.
        node.Tag = aliNewFile

    End Sub

    ''' <summary>
    ''' Runs for every check change, whether it comes from the user or from code. While Ready is
    ''' True, the new state is pushed down to the children, and each child's own AfterCheck repeats
    ''' this, so one click on a folder renames every skin beneath it. The parent is then checked if
    ''' all its children are; otherwise it is unchecked when MultiBranch is False.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck

        Dim alistatus As Boolean = e.Node.Checked
        Dim tmpnode As TreeNode

        ' If Ready is False then the checking part is disabed. This is used when adding a branch to the tree
        If Ready Then


            ' Checking the child nodes
            For Each tmpnode In e.Node.Nodes
                ' Only children whose state differs are changed, which also keeps DoTheSwitch from
                ' being asked to rename a file to its own name.
                If tmpnode.Checked <> alistatus Then
                    tmpnode.Checked = alistatus
                End If
            Next

        End If

        ' Only leaves built from car files carry a Tag, so changes on folder nodes never rename
        ' anything.
        If e.Node.Tag Is Nothing = False Then

            DoTheSwitch(e.Node)

        End If

        Dim tempbool As Boolean         ' used to see if all the branches under parent node are checked
        tempbool = True


        ' Checking the parent node
        If e.Node.Parent Is Nothing = False Then

            ' Checking if we should check the parent node
            For Each tmpnode In e.Node.Parent.Nodes
                If tmpnode.Checked = False Then
                    tempbool = False
                    Exit For
                End If
            Next

            If (tempbool = True) Then
                ' With Ready cleared, the parent's own AfterCheck still updates its parent in
                ' turn, but it does not push the new state back down over the siblings.
                Ready = False
                e.Node.Parent.Checked = True
                Ready = True
            Else
                If MultiBranch = False Then
                    Ready = False
                    e.Node.Parent.Checked = False
                    Ready = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every selection refreshes the details panel, including the selections CheckSkinbypath makes
    ''' while a preset loads.
    ''' </summary>
    Private Sub TreeView1_AfterSelect_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        UpdateCarBoxData(e.Node)

    End Sub

    ''' <summary>
    ''' Loads a TGA through TargaImage. When the file is absent it falls back to gfx\not_avail.tga
    ''' under the startup folder.
    ''' </summary>
    Private Function SetCarImage(ByVal tgafilename As String) As Image

        If System.IO.File.Exists(tgafilename) = False Then
            tgafilename = Path.Combine(Application.StartupPath, "gfx", "not_avail.tga")
        End If

        Return TargaImage.LoadTargaImage(tgafilename)
    End Function

    ''' <summary>
    ''' Fills the details panel for three kinds of node. A car leaf shows its icon, its parent's
    ''' text as the car name, and its number code. A folder whose first child is a car shows that
    ''' child's icon and its direct child count as the number of skins. Any other node shows the
    ''' default folder picture.
    ''' </summary>
    Private Sub UpdateCarBoxData(ByVal node As TreeNode)

        Dim aliaTagFile As String
        Dim aliaCarPicSmallFilename As String
        Dim aliaCarModinfoText As String

        If node.Tag Is Nothing = False Then
            aliaTagFile = node.Tag
            ' The icon sits beside the car file, with "Icon.tga" in place of the extension:
            ' "550_a.car" looks for "550_aIcon.tga".
            aliaCarPicSmallFilename = aliaTagFile.Substring(0, aliaTagFile.LastIndexOf(".")) & "Icon.tga"

            CarNumberPic.Image = SetCarImage(aliaCarPicSmallFilename)

            lblCarName.Text = node.Parent.Text

            StatNumber.Text = StatNumberDefault
            lblCarNumber.Text = node.Name


            StatNumber.Visible = True

        Else
            If node.Nodes.Count > 0 AndAlso node.Nodes(0).Tag Is Nothing = False Then
                aliaTagFile = node.Nodes(0).Tag
                aliaCarPicSmallFilename = aliaTagFile.Substring(0, aliaTagFile.LastIndexOf(".")) & "Icon.tga"


                CarNumberPic.Image = SetCarImage(aliaCarPicSmallFilename)
                lblCarName.Text = node.Text

                StatNumber.Text = "Number of Skins:"
                lblCarNumber.Text = node.Nodes.Count.ToString
                StatNumber.Visible = True
                lblCarNumber.Visible = True
            Else
                ' default to folder picture

                CarNumberPic.Image = TargaImage.LoadTargaImage(Path.Combine(Application.StartupPath, "gfx", "default_folder.tga"))

                ' Folders without car leaves directly below show only their name; the number
                ' caption is hidden.
                lblCarName.Text = node.Text
                lblCarNumber.Text = ""

                StatNumber.Visible = False
                lblCarNumber.Visible = True
            End If
        End If

        ' An empty result means no info file was found, and the box is left cleared.
        aliaCarModinfoText = LookForInfoFileRecursively()

        rtfbModInfo.Clear()
        If aliaCarModinfoText <> "" Then
            rtfbModInfo.LoadFile(aliaCarModinfoText, RichTextBoxStreamType.RichText)
        End If

    End Sub

    ''' <summary>
    ''' Searches for an RTF info file for TreeView1.SelectedNode, which must not be Nothing, nearest
    ''' location first. It checks beside the selected car file, then in the selected branch's folder
    ''' under the node's own text, then in each ancestor's folder under that ancestor's text.
    ''' Returns the first path that exists, or an empty string.
    ''' </summary>
    Private Function LookForInfoFileRecursively() As String

        Dim TmpOutput As String = ""
        Dim tempNodeStr As String

        'if the currently selected node has a file, check for the skinname_ctinfo.rtf
        If TreeView1.SelectedNode.Tag Is Nothing = False Then
            tempNodeStr = TreeView1.SelectedNode.Tag.ToString
            ' Example: "...\550_a.car" gives "...\550_a_ctinfo.rtf".
            TmpOutput = tempNodeStr.Substring(0, tempNodeStr.LastIndexOf(".")) & "_ctinfo.rtf"
            If System.IO.File.Exists(TmpOutput) = True Then
                Return TmpOutput
            End If
        End If

        ' check if the current selected branch itself has the _ctinfo.rtf itself. if so, return that.
        TmpOutput = getPathToSelectedBranch() & Path.DirectorySeparatorChar & TreeView1.SelectedNode.Text & "_ctinfo.rtf"
        rtfbModInfo.Clear()
        If System.IO.File.Exists(TmpOutput) = True Then
            Return TmpOutput
        End If

        ' didn't find it, lets loop until the parent selected branch has _ctinfo.rtf or not, exit in root dir if not
        Dim remaeningnode As TreeNode = TreeView1.SelectedNode

        TmpOutput = ""

        Do While remaeningnode.Parent Is Nothing = False
            ' getNodePath ends with a separator, so this looks for a file inside the folder named after
            ' that folder. Example: the parent "Ferrari" under game "GTL" at C:\GTL gives
            ' "C:\GTL\Ferrari\Ferrari_ctinfo.rtf". The game root gives "C:\GTL\GTL_ctinfo.rtf".
            TmpOutput = getNodePath(remaeningnode.Parent) & remaeningnode.Parent.Text & "_ctinfo.rtf"
            If System.IO.File.Exists(TmpOutput) = True Then
                Exit Do
            End If
            TmpOutput = ""
            remaeningnode = remaeningnode.Parent
        Loop

        Return TmpOutput

    End Function

    ''' <summary>
    ''' Builds the folder path from the node texts below the root, then puts the game path in front.
    ''' The result always ends with a separator. If the root text matches no game, the path stays relative.
    ''' </summary>
    Private Function getNodePath(ByVal node As TreeNode) As String

        Dim FullPath As String = ""
        Dim gameIndex As Integer = 0

        Do While node.Parent Is Nothing = False
            FullPath = node.Text & Path.DirectorySeparatorChar & FullPath
            node = node.Parent
        Loop

        For gameIndex = 0 To My.Settings.Games.Count - 1
            If node.Text = My.Settings.Games(gameIndex) Then
                FullPath = My.Settings.GamePaths(gameIndex) & Path.DirectorySeparatorChar & FullPath
            End If
        Next

        Return FullPath
    End Function

    ''' <summary>
    ''' Maps the selected node to a folder on disk. A car leaf maps to the folder of its file, a
    ''' game root to its stored game path, and any other folder node to the game path joined with
    ''' the node texts from just below the root down to the node.
    ''' </summary>
    Private Function getPathToSelectedBranch() As String
        Dim TmpBranch As TreeNode
        Dim Output As String = ""
        Dim gameIndex As Integer = 0

        ' A tagged node maps to the folder of its file, with no trailing separator. A non-root folder
        ' node takes the loop below, and that result does end with one.
        If TreeView1.SelectedNode.Tag Is Nothing = False Then
            Output = TreeView1.SelectedNode.Tag.ToString.Substring(0, TreeView1.SelectedNode.Tag.ToString.LastIndexOf(Path.DirectorySeparatorChar))

            Return Output
        End If

        ' check if the current selected node is in root node level (eg. Grid 1 or something))
        For gameIndex = 0 To My.Settings.Games.Count - 1
            ' Root nodes are recognized by their text alone, compared against the Games list.
            If TreeView1.SelectedNode.Text = My.Settings.Games(gameIndex) Then
                Output = My.Settings.GamePaths(gameIndex)
                Return Output
            End If
        Next

        TmpBranch = TreeView1.SelectedNode

        Do While TmpBranch.Parent Is Nothing = False
            Output = TmpBranch.Text & Path.DirectorySeparatorChar & Output
            TmpBranch = TmpBranch.Parent
        Loop

        For gameIndex = 0 To My.Settings.Games.Count - 1
            If TmpBranch.Text = My.Settings.Games(gameIndex) Then
                Output = My.Settings.GamePaths(gameIndex) & Path.DirectorySeparatorChar & Output
            End If
        Next


        Return Output

    End Function

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' UpdateTreeList must run first, because it fills cmbPresetGame, which LoadPresetData
        ' reads. Setting SelectedIndex afterwards raises cmbPresetGame_SelectedIndexChanged, which
        ' needs presetlists to be built already.
        UpdateTreeList()

        LoadPresetData()

        If cmbPresetGame.Items.Count > 0 Then
            cmbPresetGame.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Maps each game name in cmbPresetGame to its presets, as preset name to full .ctpreset path;
    ''' LoadPresetData rebuilds it.
    ''' </summary>
    Private presetlists As Dictionary(Of String, Dictionary(Of String, String))

    ''' <summary>
    ''' Caption shown beside the number code of a car leaf; folder nodes replace it with "Number of
    ''' Skins:".
    ''' </summary>
    Private StatNumberDefault As String = "Number Code:"

    ''' <summary>
    ''' Rebuilds presetlists from scratch for each game in cmbPresetGame, finding the game's folder
    ''' through its index in Games. The combo holds only games whose stored path UpdateTreeList
    ''' found on disk, so the index lookup succeeds.
    ''' </summary>
    Private Sub LoadPresetData()
        Dim aliIndex As Integer
        Dim aliDictionary As Dictionary(Of String, String)

        Dim c As Integer = 0

        aliIndex = -1

        presetlists = Nothing
        presetlists = New Dictionary(Of String, Dictionary(Of String, String))

        For c = 0 To cmbPresetGame.Items.Count - 1
            aliIndex = My.Settings.Games.IndexOf(cmbPresetGame.Items(c))

            aliDictionary = GetPresetFiles(My.Settings.GamePaths(aliIndex))

            presetlists.Add(cmbPresetGame.Items(c), aliDictionary)

        Next

    End Sub

    ''' <summary>
    ''' Maps each preset name to its full path, for the .ctpreset files lying directly in the game
    ''' folder. The name is the text between the last separator and the last dot:
    ''' "C:\GTL\Grid1.ctpreset" gives "Grid1". The result is returned through the function name.
    ''' </summary>
    Private Function GetPresetFiles(ByVal path As String) As Dictionary(Of String, String)
        GetPresetFiles = New Dictionary(Of String, String)

        Dim i As Integer
        Dim aliArray() As String
        aliArray = Directory.GetFiles(path, "*.ctpreset")
        Dim aliPresetName As String = ""

        For i = 0 To aliArray.GetUpperBound(0)
            aliPresetName = aliArray(i).Substring(aliArray(i).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1, aliArray(i).LastIndexOf(".") - (aliArray(i).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1))
            GetPresetFiles.Add(aliPresetName, aliArray(i))
        Next


    End Function

    ''' <summary>
    ''' Shows or hides the advanced tools and switches the form width between 400 and 763. Minimum
    ''' and maximum are set to the same size, which fixes both width and height while in that mode.
    ''' </summary>
    Private Sub Advancedbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Advancedbtn.Click
        If grpAdvancedTools.Visible Then
            grpAdvancedTools.Visible = False
            Me.Size = New Size(400, Me.Size.Height)
            Me.MinimumSize = New Size(400, Me.Size.Height)
            Me.MaximumSize = New Size(400, Me.Size.Height)

            Advancedbtn.Text = "Advanced --->"
        Else
            grpAdvancedTools.Visible = True
            Me.Size = New Size(763, Me.Size.Height)
            Me.MinimumSize = New Size(763, Me.Size.Height)
            Me.MaximumSize = New Size(763, Me.Size.Height)

            Advancedbtn.Text = "<--- Advanced"
        End If

    End Sub

    ''' <summary>
    ''' Maps each number code to the car folder name of the first skin seen with it; every scan
    ''' creates a new list.
    ''' </summary>
    Dim NumberCodeList As SortedList(Of String, String)

    Private Sub btnFileStructScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileStructScan.Click

        ' A fresh list per scan means duplicates are detected only within one scan, in tree order.
        NumberCodeList = New SortedList(Of String, String)

        NodeIterator(TreeView1)

    End Sub

    ''' <summary>
    ''' Depth-first walk over the whole view. Every node without children is handed to
    ''' CheckForMultipleNumberCodes in display order.
    ''' </summary>
    Private Sub NodeIterator(ByVal treeview1 As TreeView)
        For Each aNode As TreeNode In treeview1.Nodes
            If aNode.Nodes.Count > 0 Then
                NodeIterator(aNode)
            Else
                ' txtLog.Text is passed ByRef, so Visual Basic writes the appended text back to
                ' the property after the call.
                CheckForMultipleNumberCodes(aNode, txtLog.Text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The same walk, starting from one node; the start node itself is never checked, only its
    ''' descendants.
    ''' </summary>
    Private Sub NodeIterator(ByVal puu As TreeNode)
        For Each aNode As TreeNode In puu.Nodes
            If aNode.Nodes.Count > 0 Then
                NodeIterator(aNode)
            Else
                CheckForMultipleNumberCodes(aNode, txtLog.Text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works only on car leaves (Tag set). It records the first car folder seen for each number
    ''' code and appends an ERROR line for every later leaf with the same code. Example: code "550"
    ''' under "Ferrari" and then under "Porsche" logs that both share 550. NumberCodeList must exist
    ''' first, as btnFileStructScan_Click creates it.
    ''' </summary>
    Private Sub CheckForMultipleNumberCodes(ByVal node As TreeNode, ByRef output As String)

        If Not node.Tag Is Nothing Then
            'node is a car
            If Not NumberCodeList.IndexOfKey(node.Name) = -1 Then
                'OWNED, we already have this key in the list = this skin numbercode has been encountered already
                output &= "ERROR: " & "Cars " & NumberCodeList(node.Name) & " and " & node.Parent.Text & " have skin with same numbercode! (" & node.Name & ")" & vbNewLine & vbNewLine
            Else
                'NOT OWNED. DARN. well then, let's just add it to the list the first instance - the winner
                NumberCodeList.Add(node.Name, node.Parent.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares, ignoring case, the start of the car file name up to its first underscore with the
    ''' node's Text, and appends a WARNING to output when they differ. The node needs a Tag whose
    ''' file name contains an underscore, or Substring throws.
    ''' </summary>
    Private Sub CheckCarFileAndFolderName(ByVal node As TreeNode, ByRef output As String)

        Dim carTagName As String = node.Tag.ToString
        Dim nodeName As String = node.Text
        Dim NumberCode As String

        ' find out NumberCode and the beginning of the file name
        carTagName = carTagName.Substring(carTagName.LastIndexOf("\") + 1)
        NumberCode = carTagName.Substring(0, carTagName.IndexOf("_"))


        'compare that with the Node Name
        If nodeName.ToLower = NumberCode.ToLower Then
            'skin names match, everything OK
        Else
            'names didn't match! AAAghhhhghhh
            output &= "WARNING: " & "Car " & node.Parent.Text & " Skin in folder " & nodeName & " begining of .CAR filename and folder name differs! (" & nodeName.ToLower & " vs. " & NumberCode & ")" & vbNewLine & vbNewLine

        End If
    End Sub

    Private Sub SelectGTR2PathButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectGTR2PathButton.Click
        Dim path As String = AskExePath(True)
        If path Is Nothing Then Return
    End Sub

    ''' <summary>
    ''' The tree and the presets are rebuilt whatever the settings dialog returned. A filenameError
    ''' during the rebuild writes the file name and message to error.log in the startup folder,
    ''' replacing any earlier log, and closes the application.
    ''' </summary>
    Private Sub Settingsbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Settingsbtn.Click
        If settingsForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' the update happens when the form closes
        End If


        Try
            UpdateTreeList()
            LoadPresetData()
        Catch ex As filenameError
            Dim errstring As String
            errstring = "FILE: " & ex.filename & ControlChars.NewLine _
                        & "Message: " & ex.Message
            System.IO.File.WriteAllText(Path.Combine(Application.StartupPath, "error.log"), errstring)
            MessageBox.Show("Oops! Send the Error Log. :) " & ControlChars.NewLine _
                            & " Application will now close.")

            Application.Exit()

        End Try

    End Sub

    Private Sub LaunchGTLGamebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LaunchGTR2btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnEasyCarInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEasyCarInstall.Click
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
    End Sub

    ''' <summary>
    ''' Writes the checked skins of the game chosen in cmbPresetGame to "&lt;game
    ''' folder&gt;\&lt;name&gt;.ctpreset", replacing any file with that name. The file starts with
    ''' three header lines; the third is the game name that processPresetFile matches against root
    ''' nodes. Then comes one line per checked car leaf, produced by getchecked.
    ''' </summary>
    Private Sub btnSavePreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePreset.Click

        Dim acargame As String = ";ObbeZa Car Selector Preset file" & vbNewLine _
            & "0.8" & vbNewLine _
            & cmbPresetGame.SelectedItem
        Dim alifilelista As New List(Of String)
        Dim aliFullPath As String = ""
        Dim i As Integer

        Dim dlg As New dlgSavePreset
        Dim b As Integer

        If dlg.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        b = My.Settings.Games.IndexOf(cmbPresetGame.SelectedItem)

        If b < 0 Then
            Throw New Exception("Game Name for Preset was not found")
        End If

        ' get the filename of the presetfile
        aliFullPath = My.Settings.GamePaths(b) & Path.DirectorySeparatorChar & dlg.txtPresetName.Text & ".ctpreset"

        'presetname.ctpreset

        ' get the node index updated on b
        b = -1
        ' The root node is looked up by text because its index in TreeView1.Nodes can differ from
        ' the settings index: games without a stored path get no root node.
        For i = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Text = cmbPresetGame.SelectedItem Then
                b = i
            End If
        Next
        If b < 0 Then
            Throw New Exception("Game for Preset is not available??")
        End If

        ' recursively add CAR carside checked CARs, start from index
        alifilelista = getchecked(TreeView1.Nodes(b), alifilelista, cmbPresetGame.SelectedItem)

        'write file here
        Dim writer As System.IO.StreamWriter
        ' acargame holds all three header lines, so the preset lines start on line four.
        writer = New StreamWriter(aliFullPath)
        writer.WriteLine(acargame)
        For i = 0 To alifilelista.Count - 1
            writer.WriteLine(alifilelista.Item(i))
        Next
        writer.Close()
        writer = Nothing

        ' This refreshes the dictionary, then the Preset list of the selected game.
        LoadPresetData()
        ' Calling the handler directly repopulates cmbPresetName from the reloaded presetlists and
        ' disables Load until a preset is picked.
        cmbPresetGame_SelectedIndexChanged(cmbPresetGame, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Collects one line for every checked leaf below branch: the folder path, then "&gt;", then
    ''' the leaf text. The check states of folder nodes are ignored. path starts as the game name
    ''' and grows by "\" plus each folder's text. Example: root GTL, folder Teams and leaf "550\550"
    ''' give "GTL\Teams&gt;550\550". The backslash inside the leaf text causes no trouble, because
    ''' CheckSkinbypath splits only the part before "&gt;" at backslashes.
    ''' </summary>
    Private Function getchecked(ByVal branch As TreeNode, ByVal filelista As List(Of String), ByVal path As String) As List(Of String)
        If filelista Is Nothing Then
            filelista = New List(Of String)
        End If


        For Each aNode As TreeNode In branch.Nodes

            If aNode.Nodes.Count > 0 Then
                ' if it has children, let's take a look inside
                filelista = getchecked(aNode, filelista, path & "\" & aNode.Text)
            Else
                ' if it's a CAR file, let's check status and add it to the list
                If aNode.Checked Then
                    filelista.Add(path & ">" & aNode.Text)
                End If
            End If
        Next

        Return filelista

    End Function

    ''' <summary>
    ''' Fills cmbPresetName with the preset names of the selected game. The game must have an entry
    ''' in presetlists, so LoadPresetData has to run for every game in the combo first. Load stays
    ''' disabled until a preset is picked.
    ''' </summary>
    Private Sub cmbPresetGame_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPresetGame.SelectedIndexChanged

        Dim tempdict As Dictionary(Of String, String)
        Dim tempKVpair As KeyValuePair(Of String, String)

        cmbPresetName.Items.Clear()
        cmbPresetName.Text = ""
        tempdict = presetlists(cmbPresetGame.SelectedItem.ToString())

        For Each tempKVpair In tempdict

            cmbPresetName.Items.Add(tempKVpair.Key)

        Next

        btnLoadPreset.Enabled = False

    End Sub

    Private Sub cmbPresetName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPresetName.SelectedIndexChanged
        If cmbPresetGame.SelectedIndex > -1 Then
            btnLoadPreset.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The tree is hidden and frozen while a preset replays, because the replay renames many files
    ''' and fires one AfterCheck per changed node. On any exception, the collected trace and the
    ''' exception text go to error.log and the application closes.
    ''' </summary>
    Private Sub btnLoadPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadPreset.Click
        Dim ErrorStr As String = ""
        TreeView1.Visible = False
        TreeView1.BeginUpdate()


        Try
            ' ErrorStr is not Nothing, so processPresetFile records its progress trace in it;
            ' because it is passed ByRef, that trace is still available here if an exception is
            ' thrown.
            processPresetFile(presetlists(cmbPresetGame.SelectedItem)(cmbPresetName.SelectedItem), ErrorStr)
        Catch ex As Exception
            ErrorStr &= "ERROR HAPPENED!" & vbNewLine
            ErrorStr &= "Error Data: " & vbNewLine
            ErrorStr &= ex.ToString

            System.IO.File.WriteAllText(Path.Combine(Application.StartupPath, "error.log"), ErrorStr)
            MessageBox.Show("Oops! Send the Error Log. :) " & ControlChars.NewLine _
                            & " Application will now close.")

            Application.Exit()
            Return
        End Try

        TreeView1.EndUpdate()
        TreeView1.Visible = True
    End Sub

    ''' <summary>
    ''' Replays a preset. The third header line names the game, whose root node is checked and then
    ''' unchecked, cascading through AfterCheck to clear that game's skins. Each remaining line is
    ''' then enabled through CheckSkinbypath, and lines that cannot be matched are listed in
    ''' dlgPresetErrors, which is shown once the game has been found.
    ''' </summary>
    Private Sub processPresetFile(ByVal filename As String, Optional ByRef ErrorString As String = Nothing)
        If Not ErrorString Is Nothing Then
            ErrorString = "Starting Processing Preset File..." & vbNewLine
        End If

        Dim objReader As StreamReader = New StreamReader(filename)
        Dim teksti(2) As String
        Dim i As Integer = 0
        Dim k As Integer
        Dim temp As String
        Dim Flag As Boolean = False
        Dim alifilelista As New List(Of String)

        ' reading the 1st 3 line of file. 
        i = 0
        ' Reads exactly three header lines. In a shorter file ReadLine returns Nothing for the
        ' missing lines, and the game match below then fails.
        Do
            teksti(i) = objReader.ReadLine()
            i += 1
        Loop Until i > 2


        For Each node1 As TreeNode In TreeView1.Nodes

            If node1.Text = teksti(2) Then
                If Not ErrorString Is Nothing Then
                    ErrorString &= "Game '" & node1.Text & "' found..." & vbNewLine
                End If
                Flag = True

                If Not ErrorString Is Nothing Then
                    ErrorString &= "Checking Everything from the game..." & vbNewLine
                End If

                ' The check followed by the uncheck runs the full downward cascade from the root
                ' with Ready True, so the game is cleared before the preset's skins are enabled.
                node1.Checked = True
                If Not ErrorString Is Nothing Then
                    ErrorString &= "Unchecking Everything from the game..." & vbNewLine
                End If

                node1.Checked = False

                If ErrorString Is Nothing Then
                    Exit For
                Else
                    ErrorString &= "Everything Unchecked, proceeding with preset set." & vbNewLine
                End If
                Exit For
            End If
        Next


        ' A preset for a game that is not in the tree changes nothing on disk, since no node has
        ' been touched at this point.
        If Flag = False Then
            MessageBox.Show("Could not locate the game which the presets are for.")
            objReader.Close()
            objReader = Nothing
            Exit Sub
        End If

        Do While objReader.EndOfStream = False
            temp = objReader.ReadLine()
            alifilelista.Add(temp)
        Loop

        objReader.Close()
        objReader = Nothing

        ' enable all cars by path =)
        Dim errorform As New dlgPresetErrors

        For k = 0 To alifilelista.Count - 1
            If Not ErrorString Is Nothing Then
                ErrorString &= "Processing Skin: " & alifilelista(k) & vbNewLine
            End If

            If Not CheckSkinbypath(alifilelista(k)) Then
                errorform.AddError("Could not enable skin: " & alifilelista(k))
            End If
        Next
        If Not ErrorString Is Nothing Then
            ErrorString &= "Preset file done, showing stats window..." & vbNewLine
        End If
        errorform.ShowDialog()

    End Sub

    ''' <summary>
    ''' Walks down from the roots by the folder names before "&gt;", then checks the leaf whose text
    ''' equals the part after it. Checking raises AfterCheck, which renames the file to .car and
    ''' updates the parents, and selecting the leaf refreshes the details panel. Returns False when
    ''' a folder or the leaf is not found. Example: "GTL\Teams&gt;550\550" matches GTL, then Teams,
    ''' then leaf "550\550".
    ''' </summary>
    Private Function CheckSkinbypath(ByVal fullpath As String) As Boolean

        ' returns true when the skin is enabled at the end of operation
        ' returns false if there were problems

        Dim Flag1, Flag2 As Boolean
        Flag2 = True
        Flag1 = False

        Dim tempNodeCollection As TreeNodeCollection
        Dim cararray() As String = fullpath.Split(">")
        tempNodeCollection = TreeView1.Nodes

        Dim patharray() As String = cararray(0).Split("\")
        Dim i, n As Integer
        Dim aTNode As TreeNode

        ' process the directory path here to update the tempNodecollection
        i = 0
        n = 0
        ' n advances only on a match, so the loop ends either after the last folder name or at the
        ' first name with no matching child.
        Do While (n < patharray.GetUpperBound(0) + 1) And (Flag2 = True)
            'if n > upperbound (which applies to the last FOLDER note, using Nodes) then exit '
            Flag1 = False
            For Each aTNode In tempNodeCollection
                If aTNode.Text = patharray(n) Then
                    n += 1
                    tempNodeCollection = aTNode.Nodes
                    Flag1 = True
                    Exit For
                End If
            Next

            If Flag1 = False Then
                'non existing node! can not be found
                Flag2 = False
            End If
        Loop


        ' let's go find the file in deeper or in current directory.
        Flag1 = False

        If Flag2 = True Then
            For Each aTNode In tempNodeCollection
                If aTNode.Text = cararray(1) Then
                    TreeView1.SelectedNode = aTNode
                    TreeView1.SelectedNode.Checked = True
                    Flag1 = True
                    Exit For
                End If
            Next
        Else
            Return False
        End If

        CheckSkinbypath = Flag1
    End Function

    Private Function gotoPath(ByVal pathparts() As String) As Boolean

    End Function

    Private Sub rtfbModInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtfbModInfo.LinkClicked
        Dim link As Uri = Nothing
        ' Only absolute http, https, ftp and mailto links are opened; any other link text is
        ' ignored.
        If Uri.TryCreate(e.LinkText, UriKind.Absolute, link) AndAlso IsWebLink(link) Then
            ' Mono's shell start hands no URL to a handler, so off Windows xdg-open gets it, quoted whole.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", """" & link.AbsoluteUri & """")
            Else
                System.Diagnostics.Process.Start(link.AbsoluteUri)
            End If
        End If
    End Sub

    Private Function IsWebLink(ByVal link As Uri) As Boolean
        Return link.Scheme = Uri.UriSchemeHttp OrElse link.Scheme = Uri.UriSchemeHttps _
            OrElse link.Scheme = Uri.UriSchemeFtp OrElse link.Scheme = Uri.UriSchemeMailto
    End Function
End Class
