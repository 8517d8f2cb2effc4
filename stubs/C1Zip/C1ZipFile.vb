' Stand-in for C1.C1Zip (ComponentOne Zip): the ledger backup (*.AIB) archive, handed on to System.IO.Compression.
' Each Add writes to the archive at once (the callers never save or close it).
Imports System.IO
Imports System.IO.Compression

Namespace C1.C1Zip

    Public Class C1ZipFile
        Private _path As String
        Private _entries As C1ZipEntryCollection

        Public Sub New()
            _entries = New C1ZipEntryCollection(Me)
        End Sub

        ' The code spells paths with "\"; on Unix they become "/".
        Friend Shared Function FixPath(ByVal p As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then Return p.Replace("\"c, "/"c)
            Return p
        End Function

        Friend ReadOnly Property FileName() As String
            Get
                If _path Is Nothing Then Throw New InvalidOperationException("No zip file is open.")
                Return _path
            End Get
        End Property

        Public ReadOnly Property Entries() As C1ZipEntryCollection
            Get
                Return _entries
            End Get
        End Property

        Public Sub Create(ByVal fileName As String)
            Dim p As String = Path.GetFullPath(FixPath(fileName))
            If IO.File.Exists(p) Then IO.File.Delete(p)
            Using z As ZipArchive = ZipFile.Open(p, ZipArchiveMode.Create)
            End Using
            _path = p
        End Sub

        Public Sub Open(ByVal fileName As String)
            Dim p As String = Path.GetFullPath(FixPath(fileName))
            Using z As ZipArchive = ZipFile.OpenRead(p)
            End Using
            _path = p
        End Sub

        Public Sub Close()
            _path = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Carries only the entry's name, unlike C1Zip's C1ZipEntry, which also reports details of the
    ''' entry such as its sizes and date.
    ''' </summary>
    Public Class C1ZipEntry
        Private _name As String
        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return _name
            End Get
        End Property
    End Class

    Public Class C1ZipEntryCollection
        Private _owner As C1ZipFile

        Friend Sub New(ByVal owner As C1ZipFile)
            _owner = owner
        End Sub

        Private Function Names() As List(Of String)
            Dim l As New List(Of String)
            Using z As ZipArchive = ZipFile.OpenRead(_owner.FileName)
                For Each e As ZipArchiveEntry In z.Entries
                    l.Add(e.FullName)
                Next
            End Using
            Return l
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return Names().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1ZipEntry
            Get
                Return New C1ZipEntry(Names()(index))
            End Get
        End Property

        ' The entry is named after the file alone.
        Public Sub Add(ByVal fileName As String)
            AddFile(C1ZipFile.FixPath(fileName), Path.GetFileName(C1ZipFile.FixPath(fileName)))
        End Sub

        ' Entries are named relative to the folder ("a.jpg", "sub/b.jpg"); the mask ignores case.
        Public Sub AddFolder(ByVal folder As String, ByVal mask As String, ByVal recurse As Boolean)
            Dim root As String = Path.GetFullPath(C1ZipFile.FixPath(folder)).TrimEnd(Path.DirectorySeparatorChar)
            Dim opt As SearchOption = If(recurse, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
            For Each f As String In Directory.GetFiles(root, "*", opt)
                If LCase(Path.GetFileName(f)) Like LCase(mask) Then
                    AddFile(f, f.Substring(root.Length + 1).Replace(Path.DirectorySeparatorChar, "/"c))
                End If
            Next
        End Sub

        Private Sub AddFile(ByVal file As String, ByVal name As String)
            Using src As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                Using z As ZipArchive = ZipFile.Open(_owner.FileName, ZipArchiveMode.Update)
                    Dim old As ZipArchiveEntry = z.GetEntry(name)
                    If old IsNot Nothing Then old.Delete()
                    Dim e As ZipArchiveEntry = z.CreateEntry(name, CompressionLevel.Optimal)
                    e.LastWriteTime = IO.File.GetLastWriteTime(file)
                    Using dst As Stream = e.Open()
                        src.CopyTo(dst)
                    End Using
                End Using
            End Using
        End Sub

        ' Without a destination the entry goes beside the archive.
        Public Sub Extract(ByVal index As Integer)
            Extract(index, Path.Combine(Path.GetDirectoryName(_owner.FileName), C1ZipFile.FixPath(Item(index).FileName)))
        End Sub

        Public Sub Extract(ByVal index As Integer, ByVal destFileName As String)
            Dim dest As String = Path.GetFullPath(C1ZipFile.FixPath(destFileName))
            Using z As ZipArchive = ZipFile.OpenRead(_owner.FileName)
                Dim d As String = Path.GetDirectoryName(dest)
                If d <> "" Then Directory.CreateDirectory(d)
                z.Entries(index).ExtractToFile(dest, True)
            End Using
        End Sub
    End Class

End Namespace
