' STAND-IN: replaces the J# class library (vjslib: java.io and java.util.zip), which cannot be had.
' Only the members that the UI's ModuleZip calls, over System.IO and System.IO.Compression:
' FileInputStream, FileOutputStream, ZipInputStream, ZipOutputStream and ZipEntry. As in Java, the
' data buffers are signed bytes and read returns -1 at the end of the file or of the current entry.
Imports System.IO
Imports System.IO.Compression

Namespace Global.java.io

    Public Class FileInputStream
        Friend ReadOnly stream As Stream

        Public Sub New(ByVal name As String)
            stream = New FileStream(name, FileMode.Open, FileAccess.Read)
        End Sub

        Public Function read(ByVal b As SByte()) As Integer
            Return ZipStreams.read(stream, b)
        End Function

        Public Sub close()
            stream.Dispose()
        End Sub
    End Class

    Public Class FileOutputStream
        Friend ReadOnly stream As Stream

        Public Sub New(ByVal name As String)
            stream = New FileStream(name, FileMode.Create, FileAccess.Write)
        End Sub

        Public Sub write(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            ZipStreams.write(stream, b, off, len)
        End Sub

        Public Sub close()
            stream.Dispose()
        End Sub
    End Class

    Friend Module ZipStreams
        Friend Function read(ByVal stream As Stream, ByVal b As SByte()) As Integer
            Dim buf(b.Length - 1) As Byte
            Dim n = stream.Read(buf, 0, buf.Length)
            If n <= 0 Then Return -1
            Buffer.BlockCopy(buf, 0, b, 0, n)
            Return n
        End Function

        Friend Sub write(ByVal stream As Stream, ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            Dim buf(len - 1) As Byte
            Buffer.BlockCopy(b, off, buf, 0, len)
            stream.Write(buf, 0, len)
        End Sub
    End Module
End Namespace

Namespace Global.java.util.zip

    Public Class ZipEntry
        Private ReadOnly name As String

        Public Sub New(ByVal name As String)
            Me.name = name
        End Sub

        Public Function getName() As String
            Return name
        End Function

        ''' <summary>A folder entry's name ends with "/".</summary>
        Public Function isDirectory() As Boolean
            Return name.EndsWith("/")
        End Function
    End Class

    Public Class ZipInputStream
        Private ReadOnly archive As ZipArchive
        Private ReadOnly entries As IEnumerator(Of ZipArchiveEntry)
        Private current As Stream

        Public Sub New(ByVal input As java.io.FileInputStream)
            archive = New ZipArchive(input.stream, ZipArchiveMode.Read, True)
            entries = archive.Entries.GetEnumerator()
        End Sub

        ''' <summary>Closes the current entry and opens the next; Nothing after the last one.</summary>
        Public Function getNextEntry() As ZipEntry
            If current IsNot Nothing Then current.Dispose() : current = Nothing
            If Not entries.MoveNext() Then Return Nothing
            current = entries.Current.Open()
            Return New ZipEntry(entries.Current.FullName)
        End Function

        Public Function read(ByVal b As SByte()) As Integer
            If current Is Nothing Then Return -1
            Return java.io.ZipStreams.read(current, b)
        End Function

        Public Sub close()
            If current IsNot Nothing Then current.Dispose()
            archive.Dispose()
        End Sub
    End Class

    Public Class ZipOutputStream
        Private ReadOnly archive As ZipArchive
        Private current As Stream

        Public Sub New(ByVal output As java.io.FileOutputStream)
            archive = New ZipArchive(output.stream, ZipArchiveMode.Create, True)
        End Sub

        ''' <summary>Zip entry names use "/" between folders, whatever separator the caller gives.</summary>
        Public Sub putNextEntry(ByVal e As ZipEntry)
            closeEntry()
            current = archive.CreateEntry(e.getName().Replace("\", "/")).Open()
        End Sub

        Public Sub write(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            java.io.ZipStreams.write(current, b, off, len)
        End Sub

        Public Sub closeEntry()
            If current IsNot Nothing Then current.Dispose() : current = Nothing
        End Sub

        ''' <summary>Writes the archive's directory; the file itself is closed by its FileOutputStream.</summary>
        Public Sub close()
            closeEntry()
            archive.Dispose()
        End Sub
    End Class
End Namespace
