''' <summary>
''' Reads and writes whole objects to files in three forms: XML through XmlSerializer, binary
''' through BinaryFormatter, and a plain string. The XML and binary methods open the named file,
''' make one serializer call and close the stream in a Finally block; the string methods close only
''' after success. All of them rethrow any error to the caller. Loaders return their result through
''' the ByRef argument, and the XML ones first read that argument's runtime type, so it must hold a
''' non-null instance of the expected class.
''' </summary>
Public Class MySerialize

#Region "xml"
    Public Shared Sub SerializeObject(ByVal filename As String, ByRef obj As Object)
        Dim writer As New System.IO.StreamWriter(filename)
        Try
            Dim x As New System.Xml.Serialization.XmlSerializer(obj.GetType)
            x.Serialize(writer, obj)
        Catch e As Exception
            Throw e
        Finally
            writer.Close()
        End Try
    End Sub
    Public Shared Sub DeserializeObject(ByVal filename As String, ByRef obj As Object)
        Dim reader As New System.IO.StreamReader(filename)
        Try
            Dim x As New System.Xml.Serialization.XmlSerializer(obj.GetType)
            obj = x.Deserialize(reader)
        Catch e As Exception
            Throw e
        Finally
            reader.Close()
        End Try
    End Sub
#End Region

#Region "binary"
    Public Shared Sub DeserializeObjectBinary(ByVal filename As String, ByRef obj As Object)
        ' FileShare.None stops other handles from opening the file while it is being read.
        Dim fs As New System.IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        Try
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            obj = bf.Deserialize(fs)
        Catch e As Exception
            Throw e
        Finally
            fs.Close()
        End Try
    End Sub

    Public Shared Sub SerializeObjectBinary(ByVal filename As String, ByRef obj As Object)
        Dim fs As New System.IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
        Try
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf.Serialize(fs, obj)
        Catch e As Exception
            Throw e
        Finally
            fs.Close()
        End Try
    End Sub
#End Region

#Region "String"
    Public Shared Sub SaveString(ByVal filename As String, ByRef text As String)
        Try
            ' False turns off appending, so an existing file is overwritten rather than extended.
            Dim sw As New System.IO.StreamWriter(filename, False)
            sw.Write(text)
            sw.Close()
        Catch e As Exception
            Throw e
        End Try
    End Sub
    Public Shared Sub LoadString(ByVal filename As String, ByRef text As String)
        Try
            Dim sw As New System.IO.StreamReader(filename)
            ' Only the first line is returned, and ReadLine yields Nothing for an empty file.
            text = sw.ReadLine
            sw.Close()
        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region

End Class
