''' <summary>
''' A game as AddModifyGame sets it up: its name in My.Settings.Games, the folder picked for it
''' and the exe that has to be found there.
''' </summary>
Public Structure GameData
    Public GameName As String
    Public basepath As String
    Public exefile As String
End Structure
