''' <summary>
''' State shared by the forms: the settings names, the options that Form2 sets and Form1 saves,
''' and the key folders. Keys 1-9 and 0 use slots 1-10 of moveOnKey and colorsOfFolderArray.
''' </summary>
Module Globals
    Public appName As String = "fis"
    Public secName As String = "Settings"
    Public myVerNum As String = "1.0"
    Public lngRus As Boolean
    Public picViewMode As Integer
    Public overWriteMode As Integer
    Public lastExistAction As Integer
    Public repeatForAllMatches As Boolean
    Public nowSource As String = ""
    Public nowDest As String = ""
    Public copyMode As Boolean
    Public skipNSFiles As Boolean
    Public preCashingIsEnabled As Boolean
    Public useThreadsForActions As Boolean
    Public flagDeleteToRecycle As Boolean
    Public readSubFolderToo As Boolean
    Public numFormInSmallMode As Boolean
    Public flagToExcludeCopyedFiles As Boolean
    Public moveOnKey(0 To 10) As String
    Public colorsOfFolderArray(0 To 10) As Color
End Module
