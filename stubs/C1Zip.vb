' Stand-in for the ComponentOne zip library (C1.C1Zip), which no package registry serves. It
' reads and writes zip files through the framework's System.IO.Compression.
Imports System.IO.Compression

Namespace C1.C1Zip

    Public Class C1ZipFile
        Private m_path As String
        Private m_archive As ZipArchive
        Private m_entries As C1ZipEntryCollection

        ''' <summary>Starts a new zip at path.</summary>
        Public Sub Create(path As String)
            Close()
            m_path = path
            m_archive = ZipFile.Open(path, ZipArchiveMode.Create)
            m_entries = New C1ZipEntryCollection(m_archive)
        End Sub

        Public Sub Open(path As String)
            Close()
            m_path = path
            m_archive = ZipFile.Open(path, ZipArchiveMode.Read)
            m_entries = New C1ZipEntryCollection(m_archive)
        End Sub

        Public ReadOnly Property Entries As C1ZipEntryCollection
            Get
                Return m_entries
            End Get
        End Property

        ''' <summary>Writes a zip that was created and releases the file.</summary>
        Public Sub Close()
            If m_archive IsNot Nothing Then m_archive.Dispose()
            m_archive = Nothing
            m_entries = Nothing
        End Sub
    End Class

    Public Class C1ZipEntryCollection
        Private ReadOnly m_archive As ZipArchive

        Friend Sub New(archive As ZipArchive)
            m_archive = archive
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_archive.Entries.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As C1ZipEntry
            Get
                Return New C1ZipEntry(m_archive.Entries(index))
            End Get
        End Property

        ''' <summary>Stores the file under its file name. A missing file adds nothing.</summary>
        Public Sub Add(fileName As String)
            If Not File.Exists(fileName) Then Return
            m_archive.CreateEntryFromFile(fileName, Path.GetFileName(fileName))
        End Sub

        ''' <summary>
        ''' Stores every file below the folder that matches the pattern under its path relative to
        ''' that folder, with "\" between folder names. A missing folder adds nothing.
        ''' </summary>
        Public Sub AddFolder(folderName As String, searchPattern As String)
            If Not Directory.Exists(folderName) Then Return
            Dim root As String = Path.GetFullPath(folderName).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            For Each file As String In Directory.GetFiles(folderName, searchPattern, SearchOption.AllDirectories)
                Dim relative As String = Path.GetFullPath(file).Substring(root.Length)
                m_archive.CreateEntryFromFile(file, relative.Replace(Path.DirectorySeparatorChar, "\"c))
            Next
        End Sub
    End Class

    Public Class C1ZipEntry
        Private ReadOnly m_entry As ZipArchiveEntry

        Friend Sub New(entry As ZipArchiveEntry)
            m_entry = entry
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return m_entry.FullName
            End Get
        End Property

        Public Sub Extract(destFileName As String)
            m_entry.ExtractToFile(destFileName, True)
        End Sub
    End Class

End Namespace
