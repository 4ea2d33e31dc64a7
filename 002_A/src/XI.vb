' Computes an MD5 digest one piece at a time. Callers feed bytes through LB or MB, which pack them
' into 4-byte little-endian words via OB and collect them in the 16-word block. Each full block is
' folded into the chaining values h1 to h4 by YB. RB ends a message: NB pads, PB stores the bit
' length, a final YB runs, the four chaining values are written out as 16 bytes, and SB resets
' every field so the same instance can hash the next message. State lives in the instance between
' calls, so every byte of one message must be fed before RB is called.
Imports System.Security.Cryptography

''' <summary>
''' Implements the MD5 hash algorithm.
''' </summary>
''' <remarks>
''' Output is always 128 bits.
''' </remarks>
Friend Class XI

    '''<summary>
    ''' Byte length of the digest.
    ''' </summary>
    Private Const DigestSize As Integer = 16

    ' Working memory for incoming data.

    Private wordBuffer() As Byte     ' Hash input buffer
    ''' <summary>
    ''' Runs from 0 to 3 and returns to 0 each time LB hands a completed word to OB.
    ''' </summary>
    Private wordBufferOffset As Integer    ' Position in input buffer
    ''' <summary>
    ''' Counts every byte LB accepts, including the padding bytes NB adds, which is why NB reads it
    ''' before padding.
    ''' </summary>
    Private byteCount As Long       ' Count of bytes input so far

    ''' <summary>
    ''' Chaining values that SB loads, YB updates after each block, and RB writes out.
    ''' </summary>
    Private h1 As Integer  ' Intermediate hash values
    Private h2 As Integer
    Private h3 As Integer
    Private h4 As Integer
    ''' <summary>
    ''' Number of words already stored in block, from 0 to 15; once OB fills the sixteenth word, YB
    ''' runs and sets it back to 0.
    ''' </summary>
    Private blockOffset As Integer ' Current position in block
    ''' <summary>
    ''' YB and SB both leave this all zeros, and PB depends on that for the gap before the length
    ''' words.
    ''' </summary>
    Private block(15) As Integer ' 16-integer (64-byte) scratch area

    ''' <summary>
    ''' Initialize the hash algorithm.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub New()
        ' The buffer must exist before SB runs, because SB clears it.
        wordBuffer = New Byte(3) {} ' 4-byte buffer
        SB()
    End Sub

    ' Transformation parameters.

    Private Shared ReadOnly S11 As Integer = 7
    Private Shared ReadOnly S12 As Integer = 12
    Private Shared ReadOnly S13 As Integer = 17
    Private Shared ReadOnly S14 As Integer = 22

    ''' <summary>
    ''' Each group of four shifts serves one round of YB and is used in turn across that round's 16
    ''' steps; the S2x group goes with FuncG.
    ''' </summary>
    Private Shared ReadOnly S21 As Integer = 5
    Private Shared ReadOnly S22 As Integer = 9
    Private Shared ReadOnly S23 As Integer = 14
    Private Shared ReadOnly S24 As Integer = 20

    Private Shared ReadOnly S31 As Integer = 4
    Private Shared ReadOnly S32 As Integer = 11
    Private Shared ReadOnly S33 As Integer = 16
    Private Shared ReadOnly S34 As Integer = 23

    Private Shared ReadOnly S41 As Integer = 6
    Private Shared ReadOnly S42 As Integer = 10
    Private Shared ReadOnly S43 As Integer = 15
    Private Shared ReadOnly S44 As Integer = 21

    ''' <summary>
    ''' Appends one byte to the word buffer and passes the word to OB as soon as four bytes are
    ''' present, so a word is never partly processed.
    ''' </summary>
    Friend Sub LB(ByVal value As Byte)
        wordBuffer(wordBufferOffset) = value
        wordBufferOffset += 1
        If wordBufferOffset = wordBuffer.Length Then
            OB(wordBuffer, 0)
            wordBufferOffset = 0
        End If
        byteCount += 1
    End Sub


    ''' <summary>
    ''' Fill the hash algorithm
    ''' </summary>
    ''' <param name="data">Input data</param>
    ''' <param name="offset">Offset to start reading from.</param>
    ''' <param name="count">Number of bytes to read from the offset.</param>
    ''' <remarks></remarks>
    Friend Sub MB(ByVal data() As Byte, ByVal offset As Integer, ByVal count As Integer)
        ' First empty the working area.

        While wordBufferOffset <> 0 AndAlso count > 0
            ' Finishes any word already begun by earlier calls, so the bypass loop below starts on
            ' a word boundary.
            LB(data(offset))
            offset += 1 ' Point to next byte to be read.
            count -= 1 ' Update count.
        End While

        ' Optimization: bypass the word buffer.

        While count > wordBuffer.Length
            ' Reads words straight from the caller's array. The strict comparison always leaves 1
            ' to 4 bytes for the last loop: with an empty buffer and count 10, two words go here
            ' and 2 bytes go through LB; with count 8, one word goes here and 4 bytes go through
            ' LB.
            OB(data, offset)
            offset += wordBuffer.Length
            count -= wordBuffer.Length
            ' OB does not count bytes, so words that skip LB are counted here.
            byteCount += wordBuffer.Length
        End While

        ' Scan up to the last partial chunk.

        While count > 0
            ' The tail is buffered; a full final word is flushed by LB itself. Indexes outside
            ' data raise the usual array exception.
            LB(data(offset))
            offset += 1 ' Point to next byte to be read.
            count -= 1 ' Update count.
        End While
    End Sub

    ''' <summary>
    ''' Called after the last data is processed to pad and finalize the hash.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub NB()
        ' Eight bits per byte, taken before padding because LB also counts the padding bytes.
        Dim bitCount As Long = byteCount << 3

        ' Pad to a 64-byte boundary.

        LB(128) ' Begin padding with 1 followed by zeros.

        While wordBufferOffset <> 0
            ' Pads only up to the next word boundary. The words between there and block(14) are
            ' already zero because YB and SB clear the block.
            LB(0)
        End While

        ' Save the length (in bits!) in the last 2 words.

        PB(bitCount)

        ' Compresses the final block, which now holds the length in its last two words.
        YB()
    End Sub

    ''' <summary>
    ''' Converts bytes to words for fast processing.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="offset"></param>
    ''' <remarks></remarks>
    Friend Sub OB(ByVal data() As Byte, ByVal offset As Integer)
        ' Assembles a word least significant byte first: bytes 01 02 03 04 give &H04030201. The
        ' shift by XI.DigestSize is a shift by 16 bits.
        block(blockOffset) = (CInt(data(offset)) And 255) Or ((CInt(data(offset + 1)) And 255) << 8) Or ((CInt(data(offset + 2)) And 255) << XI.DigestSize) Or ((CInt(data(offset + 3)) And 255) << 24)
        blockOffset += 1
        ' The block holds 16 words, the same number as DigestSize, so this fires when the 64-byte
        ' block is full.
        If blockOffset = XI.DigestSize Then
            YB()
        End If
    End Sub

    Friend Sub PB(ByVal bitCount As Long)

        ' Next-to-last word.

        If blockOffset > 14 Then ' Only if less than two words left in the block.
            ' This applies when blockOffset is 15: the block is compressed with its last word
            ' still zero, and the length goes into a fresh zeroed block. For a 57-byte message,
            ' padding stops at 60 bytes, blockOffset is 15, and the length 456 goes into the next
            ' block.
            YB()
        End If

        ' Low half of the bit length; the high half follows in block(15).
        block(14) = CInt((bitCount And 4294967295L)) ' Little-endian order.

        ' Last word.

        block(15) = CInt((bitCount >> &H20))
    End Sub

    ''' <summary>
    ''' Convert a single word to little-endian bytes.
    ''' </summary>
    ''' <param name="word"></param>
    ''' <param name="output"></param>
    ''' <param name="offset"></param>
    ''' <remarks></remarks>
    Private Sub WriteWord(ByVal word As Integer, ByVal output() As Byte, ByVal offset As Integer)
        ' Reverse of OB: the lowest byte of word goes to the lowest offset.
        output(offset) = CByte(word And &HFF)
        output(offset + 1) = CByte((word >> 8) And &HFF)
        output(offset + 2) = CByte((word >> XI.DigestSize) And &HFF)
        output(offset + 3) = CByte((word >> &H18) And &HFF)
    End Sub

    ''' <summary>
    ''' Finishes the message and writes the 16 digest bytes into output starting at offset, so
    ''' output needs at least offset+16 elements. Returns the byte count written.
    ''' </summary>
    Friend Function RB(ByVal output() As Byte, ByVal offset As Integer) As Integer
        ' Complete the hash.

        NB()

        ' Create the digest.

        WriteWord(h1, output, offset)
        WriteWord(h2, output, offset + 4)
        WriteWord(h3, output, offset + 8)
        WriteWord(h4, output, offset + 12)

        ' Clean out and reset the algorithm

        SB()

        ' Reports how many bytes were written, which is 16.
        Return XI.DigestSize
    End Function

    ''' <summary>
    ''' Initialize the algorithm
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SB()
        ' Restores the state of a new instance. RB calls it after each digest so that later input
        ' starts a new message.
        byteCount = 0

        wordBufferOffset = 0
        Array.Clear(wordBuffer, 0, wordBuffer.Length)

        ' Load the initialization constants.

        h1 = 1732584193
        h2 = -271733879
        h3 = -1732584194
        h4 = 271733878

        ' Clean out the block.
        blockOffset = 0
        Dim index As Integer = 0
        ' Zeroes every word so PB finds zeros between the padding and the length words.
        While index <> block.Length
            block(index) = 0
            index += 1
        End While
    End Sub

    Private Function RotateLeft(ByVal value As Integer, ByVal bits As Integer) As Integer
        ' Integer >> is an arithmetic shift that copies the sign bit, so the mask keeps only the
        ' low bits bits that wrap around. For example, with bits = 7 the mask is 127. The S shifts
        ' used here all lie between 4 and 23.
        Return ((value << bits) Or ((value >> (&H20 - bits)) And ((1 << bits) - 1)))
    End Function

    Private Function FuncF(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer) As Integer
        ' Takes each bit from y where x has a 1 and from z where x has a 0.
        Return ((x And y) Or ((Not x) And z))
    End Function

    Private Function FuncG(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer) As Integer
        ' Takes each bit from x where z has a 1 and from y where z has a 0.
        Return (x And z) Or (y And (Not z))
    End Function

    Private Function FuncH(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer) As Integer
        ' Each result bit is set when an odd number of the three input bits are set.
        Return x Xor y Xor z
    End Function

    Private Function FuncI(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer) As Integer
        ' Used only in the last round of YB.
        Return y Xor (x Or (Not z))
    End Function

    ''' <summary>
    ''' Transforms a 64-byte block.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub YB()

        ' Works on copies of the chaining values for 64 steps in four rounds of 16. Each step adds
        ' a round function, one block word and a constant to one register, rotates it, and adds
        ' the next register; the roles cycle a, d, c, b. Round one reads block words 0 to 15 in
        ' order.
        Dim a As Integer = h1
        Dim b As Integer = h2
        Dim c As Integer = h3
        Dim d As Integer = h4

        a = a + Me.FuncF(b, c, d) + Me.block(0) + -680876936
        a = RotateLeft(a, S11) + b
        d = d + Me.FuncF(a, b, c) + Me.block(1) + -389564586
        d = RotateLeft(d, S12) + a
        c = c + Me.FuncF(d, a, b) + Me.block(2) + 606105819
        c = RotateLeft(c, S13) + d
        b = b + Me.FuncF(c, d, a) + Me.block(3) + -1044525330
        b = RotateLeft(b, S14) + c
        a = a + Me.FuncF(b, c, d) + Me.block(4) + -176418897
        a = RotateLeft(a, S11) + b
        d = d + Me.FuncF(a, b, c) + Me.block(5) + 1200080426
        d = RotateLeft(d, S12) + a
        c = c + Me.FuncF(d, a, b) + Me.block(6) + -1473231341
        c = RotateLeft(c, S13) + d
        b = b + Me.FuncF(c, d, a) + Me.block(7) + -45705983
        b = RotateLeft(b, S14) + c
        a = a + Me.FuncF(b, c, d) + Me.block(8) + 1770035416
        a = RotateLeft(a, S11) + b
        d = d + Me.FuncF(a, b, c) + Me.block(9) + -1958414417
        d = RotateLeft(d, S12) + a
        c = c + Me.FuncF(d, a, b) + Me.block(10) + -42063
        c = RotateLeft(c, S13) + d
        b = b + Me.FuncF(c, d, a) + Me.block(11) + -1990404162
        b = RotateLeft(b, S14) + c
        a = a + Me.FuncF(b, c, d) + Me.block(12) + 1804603682
        a = RotateLeft(a, S11) + b
        d = d + Me.FuncF(a, b, c) + Me.block(13) + -40341101
        d = RotateLeft(d, S12) + a
        c = c + Me.FuncF(d, a, b) + Me.block(14) + -1502002290
        c = RotateLeft(c, S13) + d
        b = b + Me.FuncF(c, d, a) + Me.block(15) + 1236535329
        b = RotateLeft(b, S14) + c

        ' Round two reads block words in the order (1 + 5i) Mod 16 for step i: 1, 6, 11, 0, and so
        ' on.
        a = a + Me.FuncG(b, c, d) + Me.block(1) + -165796510
        a = RotateLeft(a, S21) + b
        d = d + Me.FuncG(a, b, c) + Me.block(6) + -1069501632
        d = RotateLeft(d, S22) + a
        c = c + Me.FuncG(d, a, b) + Me.block(11) + 643717713
        c = RotateLeft(c, S23) + d
        b = b + Me.FuncG(c, d, a) + Me.block(0) + -373897302
        b = RotateLeft(b, S24) + c
        a = a + Me.FuncG(b, c, d) + Me.block(5) + -701558691
        a = RotateLeft(a, S21) + b
        d = d + Me.FuncG(a, b, c) + Me.block(10) + 38016083
        d = RotateLeft(d, S22) + a
        c = c + Me.FuncG(d, a, b) + Me.block(15) + -660478335
        c = RotateLeft(c, S23) + d
        b = b + Me.FuncG(c, d, a) + Me.block(4) + -405537848
        b = RotateLeft(b, S24) + c
        a = a + Me.FuncG(b, c, d) + Me.block(9) + 568446438
        a = RotateLeft(a, S21) + b
        d = d + Me.FuncG(a, b, c) + Me.block(14) + -1019803690
        d = RotateLeft(d, S22) + a
        c = c + Me.FuncG(d, a, b) + Me.block(3) + -187363961
        c = RotateLeft(c, S23) + d
        b = b + Me.FuncG(c, d, a) + Me.block(8) + 1163531501
        b = RotateLeft(b, S24) + c
        a = a + Me.FuncG(b, c, d) + Me.block(13) + -1444681467
        a = RotateLeft(a, S21) + b
        d = d + Me.FuncG(a, b, c) + Me.block(2) + -51403784
        d = RotateLeft(d, S22) + a
        c = c + Me.FuncG(d, a, b) + Me.block(7) + 1735328473
        c = RotateLeft(c, S23) + d
        b = b + Me.FuncG(c, d, a) + Me.block(12) + -1926607734
        b = RotateLeft(b, S24) + c

        ' Round three reads block words in the order (5 + 3i) Mod 16: 5, 8, 11, 14, and so on.
        a = a + Me.FuncH(b, c, d) + Me.block(5) + -378558
        a = RotateLeft(a, S31) + b
        d = d + Me.FuncH(a, b, c) + Me.block(8) + -2022574463
        d = RotateLeft(d, S32) + a
        c = c + Me.FuncH(d, a, b) + Me.block(11) + 1839030562
        c = RotateLeft(c, S33) + d
        b = b + Me.FuncH(c, d, a) + Me.block(14) + -35309556
        b = RotateLeft(b, S34) + c
        a = a + Me.FuncH(b, c, d) + Me.block(1) + -1530992060
        a = RotateLeft(a, S31) + b
        d = d + Me.FuncH(a, b, c) + Me.block(4) + 1272893353
        d = RotateLeft(d, S32) + a
        c = c + Me.FuncH(d, a, b) + Me.block(7) + -155497632
        c = RotateLeft(c, S33) + d
        b = b + Me.FuncH(c, d, a) + Me.block(10) + -1094730640
        b = RotateLeft(b, S34) + c
        a = a + Me.FuncH(b, c, d) + Me.block(13) + 681279174
        a = RotateLeft(a, S31) + b
        d = d + Me.FuncH(a, b, c) + Me.block(0) + -358537222
        d = RotateLeft(d, S32) + a
        c = c + Me.FuncH(d, a, b) + Me.block(3) + -722521979
        c = RotateLeft(c, S33) + d
        b = b + Me.FuncH(c, d, a) + Me.block(6) + 76029189
        b = RotateLeft(b, S34) + c
        a = a + Me.FuncH(b, c, d) + Me.block(9) + -640364487
        a = RotateLeft(a, S31) + b
        d = d + Me.FuncH(a, b, c) + Me.block(12) + -421815835
        d = RotateLeft(d, S32) + a
        c = c + Me.FuncH(d, a, b) + Me.block(15) + 530742520
        c = RotateLeft(c, S33) + d
        b = b + Me.FuncH(c, d, a) + Me.block(2) + -995338651
        b = RotateLeft(b, S34) + c

        ' Round four reads block words in the order (7i) Mod 16: 0, 7, 14, 5, and so on.
        a = a + Me.FuncI(b, c, d) + Me.block(0) + -198630844
        a = RotateLeft(a, S41) + b
        d = d + Me.FuncI(a, b, c) + Me.block(7) + 1126891415
        d = RotateLeft(d, S42) + a
        c = c + Me.FuncI(d, a, b) + Me.block(14) + -1416354905
        c = RotateLeft(c, S43) + d
        b = b + Me.FuncI(c, d, a) + Me.block(5) + -57434055
        b = RotateLeft(b, S44) + c
        a = a + Me.FuncI(b, c, d) + Me.block(12) + 1700485571
        a = RotateLeft(a, S41) + b
        d = d + Me.FuncI(a, b, c) + Me.block(3) + -1894986606
        d = RotateLeft(d, S42) + a
        c = c + Me.FuncI(d, a, b) + Me.block(10) + -1051523
        c = RotateLeft(c, S43) + d
        b = b + Me.FuncI(c, d, a) + Me.block(1) + -2054922799
        b = RotateLeft(b, S44) + c
        a = a + Me.FuncI(b, c, d) + Me.block(8) + 1873313359
        a = RotateLeft(a, S41) + b
        d = d + Me.FuncI(a, b, c) + Me.block(15) + -30611744
        d = RotateLeft(d, S42) + a
        c = c + Me.FuncI(d, a, b) + Me.block(6) + -1560198380
        c = RotateLeft(c, S43) + d
        b = b + Me.FuncI(c, d, a) + Me.block(13) + 1309151649
        b = RotateLeft(b, S44) + c
        a = a + Me.FuncI(b, c, d) + Me.block(4) + -145523070
        a = RotateLeft(a, S41) + b
        d = d + Me.FuncI(a, b, c) + Me.block(11) + -1120210379
        d = RotateLeft(d, S42) + a
        c = c + Me.FuncI(d, a, b) + Me.block(2) + 718787259
        c = RotateLeft(c, S43) + d
        b = b + Me.FuncI(c, d, a) + Me.block(9) + -343485551
        b = RotateLeft(b, S44) + c

        ' Adds this block's result to the running values, which carry it into the next block.
        h1 += a
        h2 += b
        h3 += c
        h4 += d

        ' Reset count

        blockOffset = 0

        ' Reset input buffer

        Dim index As Integer = 0
        ' Leaves the block all zeros, as PB requires when it writes only the two length words.
        While index <> block.Length
            block(index) = 0
            index += 1
        End While
    End Sub
End Class
