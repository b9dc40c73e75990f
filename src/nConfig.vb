' Holds the logon settings (last login, server, share and whether to use the Windows login) and
' persists them as XML in nlogon\config.xml under the common application data folder. Load reads
' that file through MySerialize into a scratch instance and copies the four values across. If
' anything fails, it creates the folder and writes the current values out, so the first run leaves
' a file holding the defaults. Save only writes, so it needs the folder to exist already, which
' Load ensures.
Imports System.IO

Public Class nConfig
    Public Property LastLogin As String = ""

    Public Property ServerName As String
        Get
            Return _ServerName
        End Get
        Set(ByVal value As String)
            ' Every slash and backslash is stripped, so "\\srv\" is stored as "srv". Values read
            ' back from the XML file also pass through this setter.
            _ServerName = Replace(value, "/", "")
            _ServerName = Replace(_ServerName, "\", "")
        End Set
    End Property


    Public Property UseWindowsLogin As Boolean

    Public Property ShareName As String
        Get
            Return _ShareName
        End Get
        Set(ByVal value As String)
            _ShareName = Replace(value, "/", "")
            _ShareName = Replace(_ShareName, "\", "")
        End Set
    End Property

    Public Sub Save()
        Try
            Dim filename = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "nlogon", "config.xml")
            MySerialize.SerializeObject(filename, Me)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Load()
        Try
            Dim obj As nConfig = New nConfig()
            Dim filename = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "nlogon", "config.xml")
            MySerialize.DeserializeObject(filename, obj)
            Me.LastLogin = obj.LastLogin
            Me.ServerName = obj.ServerName
            Me.ShareName = obj.ShareName
            Me.UseWindowsLogin = obj.UseWindowsLogin
        Catch ex As Exception
            Try
                Dim dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "nlogon")
                Directory.CreateDirectory(dir)
            Catch e As Exception
                Throw e
            End Try
            Try
                Dim filename = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "nlogon", "config.xml")
                MySerialize.SerializeObject(filename, Me)
            Catch e As Exception
                Throw e
            End Try
        End Try
    End Sub

    Private _ServerName As String
    Private _ShareName As String = "NETLOGON"
End Class
