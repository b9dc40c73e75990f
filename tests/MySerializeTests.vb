Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.Serialization
Imports Xunit

Public Class MySerializeTests
    ''' <summary>
    ''' A random GUID name in the temp folder that is never created, so reads of it hit
    ''' FileNotFoundException.
    ''' </summary>
    Private ReadOnly missing As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

    <Fact>
    Public Sub XmlOverwritesByRuntimeTypeAndReadsNewObject()
        ' GetTempFileName creates an empty file, which each test deletes at its end.
        Dim filename = Path.GetTempFileName()
        ' A type that XmlSerializer refuses must not leave the file open.
        Dim unserializable As Object = New Dictionary(Of String, String)
        Assert.Throws(Of NotSupportedException)(Sub() MySerialize.SerializeObject(filename, unserializable))
        ' This write succeeds only if the failed serialize released the file. The 4096 characters
        ' are longer than the list's XML, so the later read works only if SerializeObject
        ' truncates rather than overwrites in place.
        File.WriteAllText(filename, New String("x"c, 4096))
        ' Declared As Object so the serializer must work from the runtime type, List(Of String).
        Dim written As Object = New List(Of String) From {"a", "b"}
        MySerialize.SerializeObject(filename, written)
        Dim read As Object = New List(Of String)
        ' Keeps the passed instance to show that DeserializeObject assigns a new object to the
        ' ByRef argument instead of filling the one given.
        Dim given = read
        MySerialize.DeserializeObject(filename, read)
        Assert.NotSame(given, read)
        Assert.Equal(New List(Of String) From {"a", "b"}, CType(read, List(Of String)))
        Assert.Throws(Of FileNotFoundException)(Sub() MySerialize.DeserializeObject(missing, read))
        File.Delete(filename)
    End Sub

    <Fact>
    Public Sub BinaryRoundTripsAList()
        Dim filename = Path.GetTempFileName()
        Dim written As Object = New List(Of String) From {"a", "b"}
        Dim read As Object = Nothing
        ' A failed write, then a failed read of the truncated file, must each release the file.
        Dim unserializable As Object = New List(Of Object) From {New System.Diagnostics.Stopwatch()}
        ' Stopwatch is not serializable, so this write fails partway and leaves a partial file
        ' behind.
        Assert.Throws(Of SerializationException)(Sub() MySerialize.SerializeObjectBinary(filename, unserializable))
        ' Reading that partial file fails as well. The rewrite that follows needs both calls to
        ' have released the file.
        Assert.Throws(Of SerializationException)(Sub() MySerialize.DeserializeObjectBinary(filename, read))
        MySerialize.SerializeObjectBinary(filename, written)
        MySerialize.DeserializeObjectBinary(filename, read)
        Assert.Equal(New List(Of String) From {"a", "b"}, CType(read, List(Of String)))
        Assert.Throws(Of FileNotFoundException)(Sub() MySerialize.DeserializeObjectBinary(missing, read))
        File.Delete(filename)
    End Sub

    <Fact>
    Public Sub StringOverwritesAndReadsFirstLineOnly()
        Dim filename = Path.GetTempFileName()
        Dim text As String = Nothing
        ' On the empty temp file LoadString leaves text as Nothing.
        MySerialize.LoadString(filename, text)
        Assert.Null(text)
        File.WriteAllText(filename, "old line" & vbLf & "old")
        ' SaveString replaces the old two-line content, and only the text before the first line
        ' break comes back.
        MySerialize.SaveString(filename, "first" & vbLf & "second")
        MySerialize.LoadString(filename, text)
        Assert.Equal("first", text)
        File.Delete(filename)
    End Sub
End Class
