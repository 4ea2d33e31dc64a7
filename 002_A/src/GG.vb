Option Explicit


Imports System
Imports System.Xml
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports Xceed.Compression
Imports System.IO
''' <summary>
''' Wraps one file in an encrypted Zip archive and reads it back, recording every outcome, success
''' or failure, in the shared sErrorMessage that J returns. U builds the archive in a temporary file
''' and then copies it to a new extension with its first two bytes replaced. OpenZipStream reverses
''' this in memory: it restores the Zip signature and opens the entry with the same derived
''' password. V, W and Y all go through OpenZipStream and differ only in where the decrypted bytes
''' go: a file, an XmlDocument or a returned stream. For two extension kinds, files above lSizeChunk
''' skip the archive step in both directions.
''' </summary>
Public Class GG

    '***************************************
    Private Shared zEvents As New Xceed.Zip.ZipEvents
    '*****************************************************************
    Private Shared cmpMethod As Xceed.Compression.CompressionMethod = Xceed.Compression.CompressionMethod.Deflated
    ''' <summary>
    ''' Every entry U adds uses this Deflated method and Normal level by default;
    ''' GetCompressionMethod and GetCompressionLevel only read them back.
    ''' </summary>
    Private Shared cmpLevel As Xceed.Compression.CompressionLevel = Xceed.Compression.CompressionLevel.Normal
    'Error messages related to GG are stored in this variable
    Private Shared sErrorMessage As String = ""
    ''' <summary>
    ''' Size threshold in bytes. Above it, files of the two extension kinds checked in U and
    ''' OpenZipStream are not archived or opened; only their name is reported.
    ''' </summary>
    Private Shared lSizeChunk As Long = 400000L

    ''' <summary>
    ''' Returns the last status text, which holds success messages as well as errors, because every
    ''' public method writes it.
    ''' </summary>
    Public Shared Function J() As String
        J = sErrorMessage
    End Function


    Private Shared Sub SetError(ByVal S As String)
        sErrorMessage = S
    End Sub


    Private Shared Function GetCompressionMethod() As Xceed.Compression.CompressionMethod
        GetCompressionMethod = cmpMethod
    End Function


    Private Shared Function GetCompressionLevel() As Xceed.Compression.CompressionLevel
        GetCompressionLevel = cmpLevel
    End Function


    ''' <summary>
    ''' Copies lname to sname in one pass, replacing the first two bytes with chr0 and chr1, and
    ''' leaves lname in place. The whole file is read into one array, so its length must fit an
    ''' Integer. Failures are caught here and only recorded with SetError, so callers never see an
    ''' exception from this method.
    ''' </summary>
    Private Shared Sub fileRename(ByVal lname As String, ByVal sname As String, ByVal chr0 As Char, ByVal chr1 As Char)
        Dim F1 As FileStream = Nothing
        Dim F2 As FileStream = Nothing
        Try
            Dim bArr() As Byte
            Dim last As Integer
            F1 = New FileStream(lname, FileMode.Open, FileAccess.Read)
            F2 = New FileStream(sname, FileMode.Create, FileAccess.Write)
            last = CInt(F1.Length - 1)
            ReDim bArr(last)
            F1.Read(bArr, 0, bArr.Length)
            bArr(0) = Convert.ToByte(chr0)
            bArr(1) = Convert.ToByte(chr1)
            F2.Write(bArr, 0, bArr.Length)
            F1.Close()
            F2.Close()
            SetError(lname & EM.C(44011) & sname & EM.C(44024))
        Catch ex As Exception
            Try
                If F1 IsNot Nothing Then F1.Close()
                If F2 IsNot Nothing Then F2.Close()
            Catch
            End Try
            SetError(EM.C(44083) & ex.Message & EM.C(9740) & ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Archives filePath with a password derived from password. A blank or all-space password stops
    ''' the method before anything on disk is touched.
    ''' </summary>
    Public Shared Sub U(ByVal filePath As String, ByVal password As String)
        If password.Trim.Length = 0 Then
            SetError(EM.C(44092) & filePath)
            Exit Sub
        End If

        Dim zipFile As Xceed.FileSystem.DiskFile
        Dim zipArchive As Xceed.Zip.ZipArchive
        Dim cCapA, chr2 As Integer      'counters
        Dim bGG, bZip, bCreateNew, bZipper As Boolean

        ' These four flags decide both the large-file shortcut below and the final extension
        ' chosen after archiving.
        bGG = Path.GetExtension(filePath).ToLower = EM.C(25453)
        bZip = Path.GetExtension(filePath).ToLower = EM.C(44123)
        bCreateNew = Path.GetExtension(filePath).ToLower = EM.C(44132)
        bZipper = Path.GetExtension(filePath).ToLower = EM.C(12553)

        zipFile = New Xceed.FileSystem.DiskFile(filePath)

        Dim thisChar As Char
        Dim sEncZipName, sCharPwd, EncPwd As String
        Dim lSize As Long
        Dim sNewName As String

        ' Only an existing file is measured; for a missing file lSize stays 0 and the shortcut is
        ' skipped.
        If zipFile.Exists Then
            lSize = zipFile.Size
            If bCreateNew And lSize > lSizeChunk Then
                sNewName = System.IO.Path.ChangeExtension(filePath, EM.C(19925))

                ' The source is passed to YC with the new name and no archive is built; the status
                ' names the new file.
                Telsavex.mc.mcGlobals.cmcFiles.YC(filePath, sNewName)
                SetError(sNewName & EM.C(44141))
                Exit Sub
            End If

            If bZipper And lSize > lSizeChunk Then
                sNewName = System.IO.Path.ChangeExtension(filePath, EM.C(12535))

                Telsavex.mc.mcGlobals.cmcFiles.YC(filePath, sNewName)
                SetError(sNewName & EM.C(44141))
                Exit Sub
            End If
        End If

        ' The archive is first written beside filePath under this name, then copied to its final
        ' name by fileRename.
        sEncZipName = System.IO.Path.ChangeExtension(filePath, EM.C(44184))

        sCharPwd = ""
        cCapA = 32
        ' The password is password followed by a copy of it in which a to z are shifted down 32
        ' code points to upper case, and other characters are kept. For example, "ab1" gives
        ' "ab1AB1". OpenZipStream builds the same string, so the two loops must stay identical.
        For Each thisChar In password
            chr2 = AscW(thisChar)
            If chr2 >= 97 And chr2 <= 122 Then
                ' lower case a-z only
                sCharPwd = sCharPwd & Chr(chr2 - cCapA)
            Else
                sCharPwd = sCharPwd & thisChar
            End If
        Next

        EncPwd = password & sCharPwd

        zipArchive = Nothing

        Try

            'Finding the folder in which we need to create the Xceed zip archive
            zipFile = New Xceed.FileSystem.DiskFile(sEncZipName)
            'If the name exists, delete the temp file
            If zipFile.Exists Then
                ' An old temp archive is removed so that Create starts from an empty file.
                zipFile.Delete()
            End If

            zipFile.Create()
            zipArchive = New Xceed.Zip.ZipArchive(zipFile)
        Catch e As Exception
            SetError(e.Message)
            Exit Sub
        End Try

        'Adding Files to the Archive
        Try
            ' Changes are batched between BeginUpdate and EndUpdate, and the archive's temporary
            ' data is kept in memory rather than on disk.
            zipArchive.BeginUpdate(GG.zEvents, Nothing)
            zipArchive.TempFolder = New Xceed.FileSystem.MemoryFolder
            zipArchive.DefaultCompressionLevel = GetCompressionLevel()
            zipArchive.DefaultCompressionMethod = GetCompressionMethod()
            zipArchive.AllowSpanning = False
            ' Every entry added after this line is encrypted with the derived password.
            zipArchive.DefaultEncryptionPassword = EncPwd

            Try
                Dim clsFile As New Xceed.FileSystem.DiskFile(filePath)
                ' Exit Sub here still runs the Finally, so the empty archive is closed; no status
                ' is set in that case.
                If clsFile.Exists = False Then
                    Exit Sub
                End If
                ' The file is added under its own file name, which OpenZipStream later uses to
                ' find the entry.
                clsFile.CopyTo(GG.zEvents, Nothing, zipArchive, False)

            Finally
                ' Placing EndUpdate in Finally commits and closes the archive even when the copy
                ' throws.
                zipArchive.EndUpdate(GG.zEvents, Nothing)
            End Try

            SetError(filePath & EM.C(44193))
        Catch ex As Exception
            SetError(ex.Message)
            Exit Sub
        End Try

        Try
            Dim sChangeExt, sChangeExt2 As String

            sChangeExt = sEncZipName

            ' EM.C(19925) is the default target extension. Each flag check below overrides it, so
            ' the last matching one wins.
            sChangeExt2 = System.IO.Path.ChangeExtension(sChangeExt, EM.C(19925))

            If bGG = True Then
                sChangeExt2 = System.IO.Path.ChangeExtension(sChangeExt, EM.C(14210))
            End If

            If bZip = True Then
                sChangeExt2 = System.IO.Path.ChangeExtension(sChangeExt, EM.C(14210))
            End If

            If bZipper = True Then
                sChangeExt2 = System.IO.Path.ChangeExtension(sChangeExt, EM.C(12535))
            End If

            'overwrite the first two bytes of the file
            'so its not an obvious zip file when viewed inside notepad
            fileRename(sChangeExt, sChangeExt2, "m"c, "c"c)
        Catch ex As Exception
            ' Only failures outside fileRename reach here, because fileRename catches its own.
            SetError(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Decrypts the archive of filePath with password and writes the content to outputPath. When
    ''' OpenZipStream declines a large file, it returns the archive path through outputPath, so the
    ''' status then names that file.
    ''' </summary>
    Public Shared Sub V(ByVal filePath As String, ByRef outputPath As String, ByVal password As String)
        Dim n2 As Integer = 0
        Dim ms As MemoryStream
        Dim num As Integer
        Dim nfs As FileStream = Nothing
        Try
            ms = OpenZipStream(filePath, password, outputPath, n2)
            ' n2 is the archive length minus one. A Nothing result below the threshold makes
            ' ms.Length throw, so that case ends in the Catch with outputPath cleared.
            If ms Is Nothing And n2 >= lSizeChunk Then 'WHERE N2 = SIZE OF THE ARCHIVE
                SetError(outputPath & EM.C(44236))
                Exit Sub
            End If
            num = CInt(ms.Length)
            nfs = New FileStream(outputPath, FileMode.Create)
            ' Bytes are copied one at a time. ms is a fresh MemoryStream at position 0, so the
            ' loop reads all of it.
            For i1 As Integer = 0 To num - 1
                nfs.WriteByte(CByte(ms.ReadByte))
            Next
            nfs.Close()
            ms.Close()
            ms = Nothing
            SetError(outputPath & EM.C(44265))
        Catch ex As Exception
            Try
                If nfs IsNot Nothing Then nfs.Close()
            Catch
            End Try
            SetError(EM.C(44083) & ex.Message & EM.C(9740) & ex.StackTrace)
            outputPath = ""
        End Try
    End Sub


    ''' <summary>
    ''' Decrypts the archive of filePath with password and parses the content as XML. Any failure
    ''' returns Nothing with the message in the status, including a Nothing stream, which makes Load
    ''' throw.
    ''' </summary>
    Public Shared Function W(ByVal filePath As String, ByVal password As String) As XmlDocument
        Dim n2 As Integer
        Dim r As XmlDocument
        Dim newZipName As String = ""
        n2 = 0
        Try
            Dim ms As MemoryStream = OpenZipStream(filePath, password, newZipName, n2)
            Dim doc As New XmlDocument
            ' With no resolver, external DTDs and entities named in the document are not fetched.
            doc.XmlResolver = Nothing
            doc.Load(ms)
            SetError(EM.C(44312) & filePath & EM.C(44325))
            ms.Close()
            ms = Nothing
            r = doc
        Catch e As Exception
            Dim S As String = EM.C(44372) & e.Message & EM.C(9740) & e.StackTrace
            SetError(S)
            r = Nothing
        End Try
        W = r
    End Function


    ''' <summary>
    ''' Returns the decrypted content of filePath as a MemoryStream at position 0, which the caller
    ''' must close. On success declinedPath is cleared after the status is set, while a declined
    ''' large file leaves it holding the archive path.
    ''' </summary>
    Public Shared Function Y(ByVal filePath As String, ByRef declinedPath As String, ByVal password As String) As Stream
        Dim n2 As Integer = 0
        Try
            Dim ms As MemoryStream = OpenZipStream(filePath, password, declinedPath, n2)
            If ms Is Nothing Then
                If n2 >= lSizeChunk Then SetError(declinedPath & EM.C(44236))
                Y = ms
                Exit Function
            End If
            SetError(declinedPath & EM.C(44265))
            declinedPath = ""
            Y = ms
        Catch e As Exception
            SetError(EM.C(44385) & e.Message & EM.C(9740) & e.StackTrace)
            declinedPath = ""
            Y = Nothing
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Reads the archive file for filePath, restores the Zip signature and decrypts its entry with a
    ''' password derived from password. lastIndex receives the file length minus one. declinedPath is
    ''' set to the archive path only when a large file is declined, and to an empty string on failure.
    ''' </summary>
    Private Shared Function OpenZipStream(ByVal filePath As String, ByVal password As String, ByRef declinedPath As String, ByRef lastIndex As Integer) As MemoryStream

        lastIndex = 0

        If filePath.Length = 0 Then
            SetError(EM.C(44402))
            OpenZipStream = Nothing
            Exit Function
        End If

        Dim bUseStream As Boolean = True
        Dim bUnnamed As Boolean = True
        Dim B As MemoryStream
        Dim kk, i As Integer
        Dim bZpr, bZip, bZipper, bZpo As Boolean
        Dim l As Integer
        Dim fs As FileStream = Nothing
        Dim sZipName As String
        Dim sf As StreamFile
        Dim af As Xceed.Zip.ZippedFile
        Dim stm As MemoryStream
        Dim bzipb(), bzipb2() As Byte
        Dim cCapA, ll, j As Integer
        Dim ms As MemoryStream
        Dim thisChar As Char
        Dim stm2 As Stream = Nothing
        Dim charPwd, Ppassword As String
        Dim chr0, chr1 As Char

        Try
            bZpo = Path.GetExtension(filePath).ToLower = EM.C(25453)
            bZpr = Path.GetExtension(filePath).ToLower = EM.C(44132)
            bZip = Path.GetExtension(filePath).ToLower = EM.C(44123)
            bZipper = Path.GetExtension(filePath).ToLower = EM.C(12553)

            ' The path read is filePath with its extension replaced, by EM.C(14210) unless a flag
            ' picks another; this mirrors the names U gives its output.
            sZipName = Path.ChangeExtension(filePath, EM.C(14210))
            If bZpr Then
                sZipName = System.IO.Path.ChangeExtension(sZipName, EM.C(19925))
            End If
            If bZip Then
                sZipName = System.IO.Path.ChangeExtension(sZipName, EM.C(14210))
            End If
            If bZipper Then
                sZipName = System.IO.Path.ChangeExtension(sZipName, EM.C(12535))
            End If
            If bZpo Then
                sZipName = System.IO.Path.ChangeExtension(sZipName, EM.C(14210))
            End If

            fs = New FileStream(sZipName, FileMode.Open, FileAccess.Read)
            ' kk is the last index, so a 10-byte file gives kk = 9 and a 10-slot array below.
            kk = CInt(fs.Length - 1)
            lastIndex = kk

            If bZpr And kk >= lSizeChunk Then
                fs.Close()
                declinedPath = sZipName
                SetError(sZipName & EM.C(44236))
                OpenZipStream = Nothing
                Exit Function
            End If

            If bZipper And kk >= lSizeChunk Then
                fs.Close()
                declinedPath = sZipName
                SetError(sZipName & EM.C(44236))
                OpenZipStream = Nothing
                Exit Function
            End If

            ReDim bzipb(kk) 'resize the array to the size of the file
            l = kk
            For i = 0 To l

                bzipb(i) = CByte(fs.ReadByte())

            Next

            'put the zip signature back
            If bUseStream Then
                ' U overwrote these two bytes. "PK" is the standard Zip signature, and it must be
                ' back in place before Xceed can read the archive.
                chr0 = "P"c
                chr1 = "K"c
                bzipb(0) = Convert.ToByte(chr0)
                bzipb(1) = Convert.ToByte(chr1)
            End If

            fs.Close()
            'begin encoding/decoding the passwords
            'REM swap caps alpha lower alpha
            charPwd = ""
            cCapA = 32
            ' Same derivation as in U; any difference here would leave every archive unreadable.
            For Each thisChar In password
                j = AscW(thisChar)
                If j >= 97 And j <= 122 Then
                    ' lower case a-z only
                    charPwd = charPwd & Chr(j - cCapA)
                Else
                    charPwd = charPwd & thisChar
                End If
            Next
            Ppassword = password & charPwd

            ' Only the file name is kept, because that is the name the entry was stored under when
            ' U copied the file in.
            filePath = Path.GetFileName(filePath)

            stm = New MemoryStream(bzipb)
            sf = New StreamFile(stm)

            ' The in-memory bytes are opened as an archive, and the entry named filePath is looked
            ' up inside it.
            af = New Xceed.Zip.ZippedFile(sf, filePath)

            If bUnnamed Then
                ' bUnnamed is always True, so the password is always passed.
                stm2 = af.OpenRead(System.IO.FileShare.Read, Ppassword)
            Else
                stm2 = af.OpenRead(System.IO.FileShare.Read)
            End If

            ' The entry's uncompressed size sets the output array length, and reading stops after
            ' that many bytes.
            ll = CInt(af.Size)
            ReDim bzipb2(ll - 1)
            l = ll - 1

            For i = 0 To l
                bzipb2(i) = CByte(stm2.ReadByte())
            Next
            stm2.Close()
            ms = New MemoryStream(bzipb2)
            SetError(sZipName & EM.C(44265))
            B = ms
        Catch ex As Exception
            ' declinedPath is cleared so that V and Y return an empty name after a failure here.
            If stm2 IsNot Nothing Then stm2.Close()
            If fs IsNot Nothing Then fs.Close()
            SetError(EM.C(44481) & ex.Message & EM.C(9740) & ex.StackTrace)
            declinedPath = ""
            B = Nothing
        End Try
        OpenZipStream = B
    End Function
End Class
