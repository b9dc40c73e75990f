Imports WpfApplication1

' Usage: Example [server [share]]. Loads the machine's config (writing it on first run), saves the
' server and share that are given, and prints the four values.
Module Program
    Sub Main(args As String())
        Dim config As New nConfig()
        config.Load()
        If args.Length > 0 Then config.ServerName = args(0)
        If args.Length > 1 Then config.ShareName = args(1)
        If args.Length > 0 Then config.Save()
        Console.WriteLine("ServerName: " & config.ServerName)
        Console.WriteLine("ShareName: " & config.ShareName)
        Console.WriteLine("UseWindowsLogin: " & config.UseWindowsLogin)
        Console.WriteLine("LastLogin: " & config.LastLogin)
    End Sub
End Module
