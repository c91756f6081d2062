Imports System.IO

Public Class LogTests

    <Fact>
    Public Sub WriteDebugEntry_AppendsOnlyWhileEnabled()
        Dim OldPath As String = Log.AppDataPath
        Log.AppDataPath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Try
            ' While debug is off, a write creates nothing, not even the folder.
            Log.WriteDebugEntry("not written")
            Assert.False(Directory.Exists(Log.AppDataPath))

            Log.DebugEnabled = True
            Log.WriteDebugEntry("first")
            Log.WriteDebugEntry("second  ")

            ' The first enabled write creates the folder and file, one line per entry ending in "
            ' - " and its text, with trailing spaces trimmed as the second line shows.
            Dim Lines As String() = File.ReadAllLines(Path.Combine(Log.AppDataPath, "GroupManagerFreeDebug.txt"))
            Assert.Equal(2, Lines.Length)
            Assert.EndsWith(" - first", Lines(0))
            Assert.EndsWith(" - second", Lines(1))
        Finally
            Log.DebugEnabled = False
            Directory.Delete(Log.AppDataPath, True)
            Log.AppDataPath = OldPath
        End Try
    End Sub

End Class
