''' <summary>File management of the program: Globals.Filemanagement and AppGlobals.FileWatcher only construct it.</summary>
Public Class clsfilewatcher
End Class
