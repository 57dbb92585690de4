' Dialog that lets the user pick a configured game that has no stored path yet, browse for the
' folder holding its executable, and hand the result back through GameSettings. Load lists every
' game whose GamePaths entry is empty, and first creates GamePaths with one empty entry per game
' when it is absent. Choosing a list item enables Button1, which fills GameSetup with the folder,
' name and executable file. OK closes with DialogResult.OK only when that executable exists in the
' chosen folder. The GameData passed to the second constructor is the object these handlers fill
' in.
Imports System.IO
Public Class AddModifyGame
    Private SelectedgameIndex As Integer = 0
    Private GameSetup As GameData

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The full path is basepath, a separator and exefile, for example "C:\Games\X" and "x.exe"
        ' give "C:\Games\X\x.exe"; if the folder browser was cancelled basepath is "" and the
        ' check looks for a path that starts with the separator.
        If Not File.Exists(GameSetup.basepath + Path.DirectorySeparatorChar + GameSetup.exefile) Then
            MessageBox.Show("illegal path for the game.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Function AskExePath(ByVal filetoExist As String) As String
        Dim dlg As New FolderBrowserDialog
        Dim Found As Boolean = False
        Dim Errorstr As String = "No " + filetoExist + "could be found please reselect or press cancel."
        ' Keeps reopening the folder browser until the chosen folder directly contains
        ' filetoExist; Cancel ends at once and returns "".
        While Not Found
            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If File.Exists(dlg.SelectedPath + Path.DirectorySeparatorChar + filetoExist) Then
                    Found = True
                Else
                    MessageBox.Show(Errorstr)
                End If
            Else
                AskExePath = ""
                Exit Function
            End If
        End While
        AskExePath = dlg.SelectedPath
    End Function

    Private Sub AddModifyGame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer = 0, Gamei As Integer = 0
        cmbGameList.Items.Clear()
        For i = 0 To My.Settings.Games.Count - 1
            ' GamePaths is padded to Games.Count entries so that GamePaths(i) below lines up index
            ' for index with Games.
            If My.Settings.GamePaths Is Nothing Then
                My.Settings.GamePaths = New System.Collections.Specialized.StringCollection
                For Gamei = 0 To My.Settings.Games.Count - 1
                    My.Settings.GamePaths.Add("")
                Next
                My.Settings.Save()
            End If
            ' Only games without a recorded path are offered.
            If My.Settings.GamePaths(i) = "" Then
                cmbGameList.Items.Add(My.Settings.Games(i))
            End If
        Next

    End Sub

#Region "combobox"
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal GameInfo As GameData)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GameSetup = GameInfo

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer = 0, idx As Integer = -1
        For i = 0 To My.Settings.Games.Count - 1
            ' Matches by item text, so if Games holds duplicate names the last matching index is
            ' used.
            If cmbGameList.SelectedItem.ToString = My.Settings.Games(i) Then
                idx = i
            End If
        Next
        If idx < 0 Then
            Throw New Exception("Error: " + cmbGameList.SelectedItem.ToString + " could not be found from configuration file. (configuration file Error?)")
        End If
        ' GameFiles is read with the same index as Games, so the two settings lists must stay in
        ' the same order.
        GameSetup.basepath = AskExePath(My.Settings.GameFiles(idx))
        GameSetup.GameName = My.Settings.Games.Item(idx)
        GameSetup.exefile = My.Settings.GameFiles(idx)
    End Sub

    Public ReadOnly Property GameSettings() As GameData
        Get
            Return GameSetup
        End Get
    End Property
    Private Sub cmbGameList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGameList.SelectedIndexChanged
        ' Button1 stays disabled while nothing is selected, so SelectedItem is set whenever
        ' Button1_Click runs.
        If cmbGameList.SelectedIndex > -1 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub
#End Region
End Class
