Imports System.IO
Imports Xunit

' One class, so that these tests never run side by side on the machine's one config file.
' Each test puts back the folder and file that it found.
Public Class ConfigTests
    Implements IDisposable

    ''' <summary>
    ''' The tests expect nConfig to keep its file in this folder, so each test here works on the
    ''' machine's real config.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "nlogon")
    Private ReadOnly filename As String = Path.Combine(dir, "config.xml")
    ''' <summary>
    ''' Field initializers run once per test, since xUnit builds a new instance for each one, so
    ''' these snapshots show the state just before that test.
    ''' </summary>
    Private ReadOnly hadDir As Boolean = Directory.Exists(dir)
    ''' <summary>
    ''' Holds the file's exact bytes, or Nothing when no file existed, which Dispose uses to choose
    ''' how to restore.
    ''' </summary>
    Private ReadOnly found As Byte() = If(File.Exists(filename), File.ReadAllBytes(filename), Nothing)

    ''' <summary>
    ''' Puts back the snapshot: the original bytes if there was a file, only the created file if
    ''' just the folder existed, otherwise the whole folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If found IsNot Nothing Then
            File.WriteAllBytes(filename, found)
        ElseIf hadDir Then
            File.Delete(filename)
        ElseIf Directory.Exists(dir) Then
            Directory.Delete(dir, True)
        End If
    End Sub

    <Fact>
    Public Sub FirstLoadCreatesFolderAndFileAndKeepsDefaults()
        ' Removing the folder forces Load down its first-run path.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Dim config As New nConfig()
        config.Load()
        Assert.True(File.Exists(filename))
        Assert.Equal("NETLOGON", config.ShareName)
        ' Either Nothing or an empty string is accepted as the default.
        Assert.True(String.IsNullOrEmpty(config.ServerName))
        Assert.Equal("", config.LastLogin)
        Assert.False(config.UseWindowsLogin)
    End Sub

    <Fact>
    Public Sub SavedValuesComeBackWithoutSlashes()
        Dim config As New nConfig()
        config.Load()
        config.LastLogin = "alice"
        ' Slashes of both kinds are expected to be stripped, including inner ones: "\\srv/" loads
        ' as "srv" and "/da\ta\" as "data".
        config.ServerName = "\\srv/"
        config.ShareName = "/da\ta\"
        config.UseWindowsLogin = True
        config.Save()
        Dim loaded As New nConfig()
        loaded.Load()
        Assert.Equal("alice", loaded.LastLogin)
        Assert.Equal("srv", loaded.ServerName)
        Assert.Equal("data", loaded.ShareName)
        Assert.True(loaded.UseWindowsLogin)
    End Sub

    <Fact>
    Public Sub UnreadableFileIsReplacedByCurrentValues()
        Directory.CreateDirectory(dir)
        ' Content that is not XML makes Load keep the values already set in memory and write them
        ' over the file, as the second instance reads "kept".
        File.WriteAllText(filename, "not xml")
        Dim config As New nConfig()
        config.ServerName = "kept"
        config.Load()
        Assert.Equal("kept", config.ServerName)
        Dim loaded As New nConfig()
        loaded.Load()
        Assert.Equal("kept", loaded.ServerName)
    End Sub
End Class
