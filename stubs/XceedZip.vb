' Stand-in for the Xceed Zip for .NET component (namespaces Xceed.FileSystem, Xceed.Zip and
' Xceed.Compression): only the members GG calls to write one password-encrypted entry into a new
' archive and to read it back. The zip work is handed to DotNetZip (Ionic.Zip).

Namespace Xceed.Compression

    Public Enum CompressionMethod
        Stored = 0
        Deflated = 8
    End Enum

    Public Enum CompressionLevel
        Normal = 6
    End Enum

End Namespace

Namespace Xceed.FileSystem

    ''' <summary>Progress and event sink handed to copy and update calls.</summary>
    Public Class FileSystemEvents
    End Class

    ''' <summary>A file whose bytes can be read as a stream.</summary>
    Public MustInherit Class AbstractFile
        Public MustOverride Function OpenRead() As System.IO.Stream
    End Class

    ''' <summary>A folder that can receive copied files.</summary>
    Public MustInherit Class AbstractFolder
        Protected Friend MustOverride Sub ReceiveFile(ByVal name As String, ByVal data() As Byte, ByVal replaceExisting As Boolean)
    End Class

    ''' <summary>A file on disk.</summary>
    Public Class DiskFile
        Inherits AbstractFile

        Private ReadOnly m_Path As String

        Public Sub New(ByVal fullName As String)
            m_Path = fullName
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return System.IO.Path.GetFileName(m_Path)
            End Get
        End Property

        Public ReadOnly Property Exists As Boolean
            Get
                Return System.IO.File.Exists(m_Path)
            End Get
        End Property

        Public ReadOnly Property Size As Long
            Get
                Return New System.IO.FileInfo(m_Path).Length
            End Get
        End Property

        Public Overrides Function OpenRead() As System.IO.Stream
            Return New System.IO.FileStream(m_Path, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
        End Function

        Public Function OpenWrite(ByVal overwrite As Boolean) As System.IO.Stream
            Dim mode As System.IO.FileMode = If(overwrite, System.IO.FileMode.Create, System.IO.FileMode.CreateNew)
            Return New System.IO.FileStream(m_Path, mode, System.IO.FileAccess.Write)
        End Function

        ''' <summary>
        ''' Copies this file into destinationFolder under its own name. An archive destination
        ''' receives it as a new entry.
        ''' </summary>
        Public Sub CopyTo(ByVal events As FileSystemEvents, ByVal userData As Object, ByVal destinationFolder As AbstractFolder, ByVal replaceExistingFiles As Boolean)
            If Not Exists Then Throw New System.IO.FileNotFoundException(Name)
            destinationFolder.ReceiveFile(Name, System.IO.File.ReadAllBytes(m_Path), replaceExistingFiles)
        End Sub

        Public Sub Create()
            OpenWrite(True).Close()
        End Sub

        Public Sub Delete()
            System.IO.File.Delete(m_Path)
        End Sub
    End Class

    ''' <summary>A file whose bytes live in a caller's stream.</summary>
    Public Class StreamFile
        Inherits AbstractFile

        Private ReadOnly m_Stream As System.IO.Stream

        Public Sub New(ByVal stream As System.IO.Stream)
            m_Stream = stream
        End Sub

        Public Overrides Function OpenRead() As System.IO.Stream
            m_Stream.Position = 0
            Return New System.IO.MemoryStream(ReadAll(m_Stream))
        End Function

        Private Shared Function ReadAll(ByVal source As System.IO.Stream) As Byte()
            Dim buffer As New System.IO.MemoryStream()
            source.CopyTo(buffer)
            Return buffer.ToArray()
        End Function
    End Class

    ''' <summary>The archive's temporary space in memory; this archive needs none.</summary>
    Public Class MemoryFolder
    End Class

End Namespace

Namespace Xceed.Zip

    Public Class ZipEvents
        Inherits Xceed.FileSystem.FileSystemEvents
    End Class

    ''' <summary>
    ''' A zip archive kept in an AbstractFile. Files copied in become entries, encrypted with
    ''' DefaultEncryptionPassword when it is set. Between BeginUpdate and EndUpdate the entries are
    ''' collected and written in one pass at EndUpdate; outside an update each copy is written at once.
    ''' </summary>
    Public Class ZipArchive
        Inherits Xceed.FileSystem.AbstractFolder

        Private ReadOnly m_File As Xceed.FileSystem.DiskFile
        Private m_UpdateDepth As Integer = 0
        Private ReadOnly m_Pending As New System.Collections.Generic.List(Of PendingEntry)

        Public Property TempFolder As Xceed.FileSystem.MemoryFolder
        Public Property DefaultCompressionLevel As Xceed.Compression.CompressionLevel = Xceed.Compression.CompressionLevel.Normal
        Public Property DefaultCompressionMethod As Xceed.Compression.CompressionMethod = Xceed.Compression.CompressionMethod.Deflated
        Public Property AllowSpanning As Boolean
        Public Property DefaultEncryptionPassword As String = ""

        Private Class PendingEntry
            Public Name As String
            Public Data() As Byte
            Public Password As String
            Public Level As Xceed.Compression.CompressionLevel
            Public Method As Xceed.Compression.CompressionMethod
        End Class

        Public Sub New(ByVal zipFile As Xceed.FileSystem.DiskFile)
            m_File = zipFile
        End Sub

        Public Sub BeginUpdate(ByVal events As Xceed.FileSystem.FileSystemEvents, ByVal userData As Object)
            m_UpdateDepth += 1
        End Sub

        Public Sub EndUpdate(ByVal events As Xceed.FileSystem.FileSystemEvents, ByVal userData As Object)
            If m_UpdateDepth > 0 Then m_UpdateDepth -= 1
            If m_UpdateDepth = 0 Then Commit()
        End Sub

        Protected Friend Overrides Sub ReceiveFile(ByVal name As String, ByVal data() As Byte, ByVal replaceExisting As Boolean)
            Dim entry As New PendingEntry()
            entry.Name = name
            entry.Data = data
            entry.Password = DefaultEncryptionPassword
            entry.Level = DefaultCompressionLevel
            entry.Method = DefaultCompressionMethod
            m_Pending.Add(entry)
            If m_UpdateDepth = 0 Then Commit()
        End Sub

        ''' <summary>
        ''' Writes the archive: entries already in the file are kept as they are, pending entries are
        ''' added (replacing any with the same name).
        ''' </summary>
        Private Sub Commit()
            Dim existing() As Byte = Nothing
            If m_File.Exists AndAlso m_File.Size > 0 Then
                Using source As System.IO.Stream = m_File.OpenRead()
                    Dim buffer As New System.IO.MemoryStream()
                    source.CopyTo(buffer)
                    existing = buffer.ToArray()
                End Using
            End If
            Dim zip As Ionic.Zip.ZipFile
            If existing Is Nothing Then
                zip = New Ionic.Zip.ZipFile()
            Else
                zip = Ionic.Zip.ZipFile.Read(New System.IO.MemoryStream(existing))
            End If
            Using zip
                For Each pending As PendingEntry In m_Pending
                    If zip.ContainsEntry(pending.Name) Then zip.RemoveEntry(pending.Name)
                    If pending.Method = Xceed.Compression.CompressionMethod.Stored Then
                        zip.CompressionMethod = Ionic.Zip.CompressionMethod.None
                    Else
                        zip.CompressionMethod = Ionic.Zip.CompressionMethod.Deflate
                    End If
                    zip.CompressionLevel = CType(CInt(pending.Level), Ionic.Zlib.CompressionLevel)
                    If String.IsNullOrEmpty(pending.Password) Then
                        zip.Password = Nothing
                        zip.Encryption = Ionic.Zip.EncryptionAlgorithm.None
                    Else
                        zip.Password = pending.Password
                        zip.Encryption = Ionic.Zip.EncryptionAlgorithm.PkzipWeak
                    End If
                    zip.AddEntry(pending.Name, pending.Data)
                Next
                Dim output As New System.IO.MemoryStream()
                zip.Save(output)
                Using target As System.IO.Stream = m_File.OpenWrite(True)
                    output.Position = 0
                    output.CopyTo(target)
                End Using
            End Using
            m_Pending.Clear()
        End Sub
    End Class

    ''' <summary>One entry of an archive, found by name.</summary>
    Public Class ZippedFile

        Private ReadOnly m_Archive As Xceed.FileSystem.AbstractFile
        Private ReadOnly m_Name As String

        Public Sub New(ByVal zipFile As Xceed.FileSystem.AbstractFile, ByVal fullName As String)
            m_Archive = zipFile
            m_Name = fullName
        End Sub

        ''' <summary>Uncompressed size of the entry.</summary>
        Public ReadOnly Property Size As Long
            Get
                Using zip As Ionic.Zip.ZipFile = OpenArchive()
                    Return FindEntry(zip).UncompressedSize
                End Using
            End Get
        End Property

        Public Function OpenRead(ByVal share As System.IO.FileShare) As System.IO.Stream
            Return OpenRead(share, Nothing)
        End Function

        ''' <summary>
        ''' Decrypts and decompresses the entry into memory. A wrong password raises
        ''' Ionic.Zip.BadPasswordException.
        ''' </summary>
        Public Function OpenRead(ByVal share As System.IO.FileShare, ByVal password As String) As System.IO.Stream
            Using zip As Ionic.Zip.ZipFile = OpenArchive()
                Dim entry As Ionic.Zip.ZipEntry = FindEntry(zip)
                Dim output As New System.IO.MemoryStream()
                If password Is Nothing Then
                    entry.Extract(output)
                Else
                    entry.ExtractWithPassword(output, password)
                End If
                output.Position = 0
                Return output
            End Using
        End Function

        Private Function OpenArchive() As Ionic.Zip.ZipFile
            Dim data As New System.IO.MemoryStream()
            Using source As System.IO.Stream = m_Archive.OpenRead()
                source.CopyTo(data)
            End Using
            data.Position = 0
            Return Ionic.Zip.ZipFile.Read(data)
        End Function

        Private Function FindEntry(ByVal zip As Ionic.Zip.ZipFile) As Ionic.Zip.ZipEntry
            Dim entry As Ionic.Zip.ZipEntry = zip(m_Name)
            If entry Is Nothing Then Throw New System.IO.FileNotFoundException(m_Name)
            Return entry
        End Function
    End Class

End Namespace
