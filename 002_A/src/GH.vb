''' <summary>
''' Generates the html text content for the orientation print.
''' </summary>
Public Class GH

    ''' <summary>
    ''' The prefix placed before the formatted info values.
    ''' </summary>
    Private Shared m_Prefix As String

    ''' <summary>
    ''' The suffix placed after the formatted info values.
    ''' </summary>
    Private Shared m_Suffix As String

    ''' <summary>
    ''' The width setting of the photobox cells.
    ''' </summary>
    Private Shared m_Width As String

    ''' <summary>
    ''' The height setting of the photobox cells.
    ''' </summary>
    Private Shared m_Height As String

    ''' <summary>
    ''' The glyph value to be displayed on the photo-box.
    ''' </summary>
    Private Shared m_Glyph As String = EM.C(64865)

    ''' <summary>
    ''' The face values to be displayed on the photo-box.
    ''' </summary>
    Private Shared m_Face As String = EM.C(64868)

    ''' <summary>
    ''' An indicator to display or hide the top photobox info.
    ''' </summary>
    Private Shared m_ShowTopInfo As Boolean = True

    ''' <summary>
    ''' An indicator to display or hide the side photobox info.
    ''' </summary>
    Private Shared m_ShowSideInfo As Boolean = True

    ''' <summary>
    ''' Indicates if the printer values are already prepared.
    ''' </summary>
    Private Shared m_IsPrepared As Boolean = False

    ''' <summary>
    ''' Indicates the count of photobox info in the input table.
    ''' </summary>
    Private Shared m_Count As Integer = 0

    ''' <summary>
    ''' Indicates if the print references a DG or EG
    ''' </summary>
    Private Shared m_IsGroup As Boolean = False

    ''' <summary>
    ''' Indicates the label to be displayed above the first glyph.
    ''' </summary>
    Private Shared m_LabelFirst As String = EM.C(64905)

    ''' <summary>
    ''' Indicates the label to be displayed above the middle glyph.
    ''' </summary>
    Private Shared m_LabelMiddle As String = EM.C(64950)

    ''' <summary>
    ''' Indicates the label to be displayed above the last glyph.
    ''' </summary>
    Private Shared m_LabelLast As String = ""

    ''' <summary>
    ''' Indicates the type of the glyph display to the print layout.
    ''' </summary>
    Private Shared m_Layout As Integer = 3

    ''' <summary>
    ''' Sets the print parameters and writes the html content to the file.
    ''' </summary>
    ''' <param name="dialog">The dialog window containing the INFOS from the user.</param>
    ''' <param name="fileName">The filename for saving the html content.</param>
    Public Shared Sub AB(ByVal dialog As [IF], ByVal fileName As String)

        ' These three labels are never filled here, so m_LabelFirst, m_LabelMiddle and
        ' m_LabelLast are set to empty text, and RowEnd writes empty text into its three label
        ' cells on every row.
        Dim label1 As String = ""
        Dim label2 As String = ""
        Dim label3 As String = ""
        ' The glyph from MG.CompatibilityModeVersionText() goes into m_Glyph, and RowEnd writes it once at the end of
        ' every row.
        Dim glyph As String = MG.CompatibilityModeVersionText()

        ' m_IsGroup picks the source collection, BG.A or YF.D. GetItem reads the same flag, so
        ' m_Count and the items it returns always come from one collection. All of these
        ' fields are shared state that the builder methods read, so they must be set before
        ' BuildHtml runs.
        m_IsGroup = dialog.O
        If m_IsGroup Then
            m_Count = BG.A.Count
            m_Face = BG.A.NotesUrl()
        Else
            m_Count = YF.D.Count
            m_Face = YF.D.NotesUrl()
        End If
        m_Glyph = glyph
        ' These two flags pick one of two style strings in BoxHtml and InfoRow. m_ShowSideInfo
        ' also decides whether SideInfo passes the box colour into its side style.
        m_ShowTopInfo = dialog.M
        m_ShowSideInfo = dialog.N
        ' m_Layout decides how boxes are rendered. With 1, rows of six are built from pairs in
        ' PairHtml. With 2, a box that has text shows the empty info placeholder. Any other
        ' value gives rows of three boxes with their own content.
        m_Layout = dialog.J
        m_IsPrepared = True
        m_LabelFirst = label1
        m_LabelMiddle = label2
        m_LabelLast = label3

        ' Getting and setting all print variables
        LoadSettings()

        ' generating the html content for the print
        Dim writer As System.IO.StreamWriter = New System.IO.StreamWriter(fileName)
        ' LoadSettings has to run before BuildHtml, because FormatInfo, EmptyInfo, EmptyCell,
        ' BoxHtml and SideInfo all read m_Prefix, m_Suffix, m_Width and m_Height. The
        ' StreamWriter path constructor creates the file or overwrites an existing one.
        Try
            writer.WriteLine(BuildHtml())
        Finally
            ' Close flushes the buffered HTML to disk, also when building the page throws.
            writer.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the value at the index of the input collection.
    ''' </summary>
    ''' <param name="index">The index value of the input collection.</param>
    ''' <returns>The value from the input collection.</returns>
    Private Shared Function GetItem(ByVal index As Integer) As DatasetItem
        ' The index goes straight to CB with no range check. Callers decide whether a slot is
        ' real by comparing the index with m_Count.
        If m_IsGroup Then
            Return BG.A.ItemT(index)
        End If
        Return YF.D.ItemT(index)
    End Function

    ''' <summary>
    ''' Gets the photobox type for the input facing value.
    ''' </summary>
    ''' <param name="face">The input face how it should be parsed into photo box type.</param>
    ''' <returns>The photobox type of the input face value.</returns>
    Private Shared Function GetBoxType(ByVal face As String) As DC.f
        ' GetBoxType looks the text up through the FG.A form and maps the DC it finds to its
        ' DC.f type.
        Dim box As DC
        Dim form As FG = FG.A
        box = form.SE().PB(face, True)
        ' When no DC matches, the result is DC.f.A, which SideInfo renders as the simple
        ' single-cell layout.
        If box Is Nothing Then
            Return DC.f.A
        End If
        Return box.OB()
    End Function

    ''' <summary>
    ''' Generates the HTML code to be printed for orientation.
    ''' </summary>
    ''' <returns>The content as HTML code.</returns>
    Private Shared Function BuildHtml() As String

        ' BuildHtml writes the document head, the styles, one table row per group of boxes,
        ' and then the closing strings. It walks one shared boxIndex through all rows.
        Dim rowCount As Integer
        Dim isNotLastRow As Boolean
        Dim isNotFirstRow As Boolean
        Dim boxIndex As Integer
        Dim boxCount As Integer
        Dim columns As Integer
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        ' HTML document start
        Dim heading As String = EM.C(57739)
        Dim bodyStart As String = EM.C(57864)
        sb.Append(heading)
        sb.Append(EM.C(9740))
        sb.Append(bodyStart)
        sb.Append(EM.C(9740))
        sb.Append(EM.C(57953))
        sb.Append(EM.C(57966))
        sb.Append(EM.C(57979))
        ' m_Face is placed between two fixed strings in the head, before the style block.
        sb.Append(EM.C(58115) & m_Face & EM.C(58130))
        sb.Append(BuildStyles())
        sb.Append(EM.C(58147))
        sb.Append(EM.C(58162))

        ' check the number of boxes to be printed
        boxIndex = 0
        boxCount = m_Count
        ' Each row holds three slots, or six when m_Layout is 1, where it holds three pairs.
        columns = 3
        If m_Layout = 1 Then
            columns = 6
        End If
        ' Integer / in VB gives a Double, so Ceiling rounds up any partial row. With m_Count 7
        ' and three columns, 7/3 = 2.33 gives 3 rows, or 9 slots. With six columns, 7/6 gives
        ' 2 rows, or 12 slots. When m_Count is 0 there are 0 rows.
        rowCount = CInt(Math.Ceiling(boxCount / columns))
        For row As Integer = 1 To rowCount
            ' These flags let RowStart skip its extra alignment piece on the first row and
            ' RowEnd skip it on the last row.
            isNotFirstRow = row <> 1
            isNotLastRow = row <> rowCount

            'start table row
            sb.Append(RowStart(isNotFirstRow))
            sb.Append(BoxesStart())

            ' With layout 1, a row takes six consecutive indices. The first row uses pairs
            ' (0,1), (2,3) and (4,5), and the next row starts at 6.
            If m_Layout = 1 Then
                ' insert photo-box pair
                sb.Append(PairHtml(boxIndex, boxIndex + 1))
                boxIndex += 1
                boxIndex += 1
                ' insert space between
                sb.Append(Spacer(3))
                ' insert photo-box pair
                sb.Append(PairHtml(boxIndex, boxIndex + 1))
                boxIndex += 1
                boxIndex += 1
                ' insert space between
                sb.Append(Spacer(3))
                ' insert photo-box pair
                sb.Append(PairHtml(boxIndex, boxIndex + 1))
                boxIndex += 1
                boxIndex += 1
            Else
                ' The other layouts take three indices per row. With m_Count 7, row 3 renders
                ' indices 6, 7 and 8, and 7 and 8 are beyond m_Count, so they are drawn as
                ' empty boxes.
                sb.Append(BoxHtml(boxIndex))
                boxIndex += 1

                ' insert space between
                sb.Append(Spacer(2))
                sb.Append(BoxHtml(boxIndex))
                boxIndex += 1

                ' insert space between
                sb.Append(Spacer(2))
                sb.Append(BoxHtml(boxIndex))
                boxIndex += 1
            End If

            ' BoxesEnd closes what BoxesStart opened. RowEnd then adds the glyph, labels and
            ' row counter.
            sb.Append(BoxesEnd())

            ' set end of conditional row close
            sb.Append(RowEnd(isNotLastRow, row, rowCount))

            ' end of the row if still data is in the pack
            If row < rowCount Then
                ' The break is only written between rows, so none follows the last row.
                sb.Append(RowBreak())
            End If
        Next

        ' html body end
        sb.Append(EM.C(58175))
        ' These closing strings end the document. When m_Count is 0 the loop never runs, and
        ' the output is just the head, the styles and these closings.
        sb.Append(EM.C(58190))
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Generates the style definitions of the print.
    ''' </summary>
    ''' <returns>The content as string.</returns>
    Private Shared Function BuildStyles() As String

        ' Only fixed strings are appended here, with no field values, so the style block is
        ' the same for every print. EM.C(58349) appears three times.
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        ' Defining the styles for the different table rows.
        sb.Append(EM.C(58205))
        sb.Append(EM.C(58282))
        sb.Append(EM.C(58349))
        sb.Append(EM.C(58366))
        sb.Append(EM.C(58441))
        sb.Append(EM.C(58494))
        sb.Append(EM.C(58349))
        sb.Append(EM.C(58611))
        sb.Append(EM.C(58660))
        sb.Append(EM.C(58888))
        sb.Append(EM.C(58989))
        sb.Append(EM.C(59094))
        sb.Append(EM.C(59199))
        sb.Append(EM.C(59341))
        sb.Append(EM.C(59485))
        sb.Append(EM.C(59606))
        sb.Append(EM.C(59727))
        sb.Append(EM.C(59794))
        sb.Append(EM.C(60030))
        sb.Append(EM.C(60266))
        sb.Append(EM.C(60480))
        sb.Append(EM.C(60694))
        sb.Append(EM.C(60769))
        sb.Append(EM.C(60903))
        sb.Append(EM.C(61129))
        sb.Append(EM.C(61196))
        sb.Append(EM.C(58349))

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Loads the settings for the print.
    ''' </summary>
    Private Shared Sub LoadSettings()
        ' Each setting comes from MG.GetAppSetting with two EM.C arguments and is kept in a shared field
        ' for every box. m_Width and m_Height are later passed through CInt in SideInfo, so
        ' they must hold integer text, or CInt throws InvalidCastException.
        m_Prefix = MG.GetAppSetting(EM.C(61332), EM.C(61371))
        m_Suffix = MG.GetAppSetting(EM.C(61468), EM.C(46031))
        m_Width = MG.GetAppSetting(EM.C(61499), EM.C(61526))
        m_Height = MG.GetAppSetting(EM.C(61533), EM.C(61560))
    End Sub

    ''' <summary>
    ''' Formats the photobox INFOS into a string representation.
    ''' </summary>
    ''' <param name="text">The string value to be formatted.</param>
    ''' <param name="top">The top value of the photobox info.</param>
    ''' <param name="bottom">The bottom value of the photobox info.</param>
    ''' <returns>A formatted string to be displayed.</returns>
    Private Shared Function FormatInfo(ByVal text As String, ByVal top As Integer, ByVal bottom As Integer) As String
        ' A top greater than 0 takes priority over bottom. With top 3, the result is text,
        ' then EM.C(45974), then "3", then the suffix. With top 0 and bottom 1 or -1, it is
        ' text and the suffix. Any other bottom, 0 included, goes after EM.C(11018). For
        ' example, bottom 2 gives text, EM.C(11018), "2", suffix.
        Dim result As String = ""

        If top > 0 Then
            result = text & EM.C(45974) & CStr(top) & m_Suffix
        ElseIf bottom = -1 Then
            result = text & m_Suffix
        ElseIf bottom = 1 Then
            result = text & m_Suffix
        Else
            result = text & EM.C(11018) & CStr(bottom) & m_Suffix
        End If

        Dim info As String = ""
        ' Empty text throws away the formatted result and returns EmptyCell instead.
        ' Unavailable boxes always arrive with empty text, so they always get EmptyCell.
        If text.Length > 0 Then
            info = m_Prefix & result
        Else
            info = EmptyCell()
        End If
        Return info
    End Function

    ''' <summary>
    ''' Returns the empty photobox info value.
    ''' </summary>
    Private Shared Function EmptyInfo() As String
        ' BoxHtml uses this placeholder in place of the info for boxes with text when m_Layout
        ' is 2.
        Return m_Prefix & EM.C(61567)
    End Function

    ''' <summary>
    ''' Returns the empty cell value.
    ''' </summary>
    Private Shared Function EmptyCell() As String
        ' FormatInfo returns this for empty text, and SideInfo uses it for both pieces of its
        ' split layout.
        Return m_Prefix & EM.C(61586)
    End Function

    ''' <summary>
    ''' Returns the tags at the beginning of a row.
    ''' </summary>
    ''' <param name="isNotFirstRow">Indicates if the row is not the first row in the series of tables.</param>
    ''' <returns>The start of the row as string.</returns>
    Private Shared Function RowStart(ByVal isNotFirstRow As Boolean) As String
        ' The alignment piece EM.C(61607) is added to two opening strings on every row except
        ' the first. m_Face is repeated in every row.
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim align As String = ""
        If isNotFirstRow Then
            align = EM.C(61607)
        End If
        sb.Append(EM.C(61640))
        sb.Append(EM.C(61765) & align & EM.C(61820))
        sb.Append(m_Face)
        sb.Append(EM.C(61825))
        sb.Append(EM.C(61852) & align & EM.C(61905))
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Returns the tags at the end of a row.
    ''' </summary>
    ''' <param name="isNotLastRow">Indicates if the row is not the last row in the list of rows.</param>
    ''' <param name="row">The number of this row.</param>
    ''' <param name="rowCount">The count of rows.</param>
    ''' <returns>The end of the row as string.</returns>
    Private Shared Function RowEnd(ByVal isNotLastRow As Boolean, ByVal row As Integer, ByVal rowCount As Integer) As String
        ' RowEnd closes the row's inner tables, then writes the glyph cell, the three label
        ' cells and a row counter. The alignment piece is added only when another row follows.
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append("")
        Dim align As String = ""
        If isNotLastRow Then
            align = EM.C(61607)
        End If
        sb.Append(EM.C(61942) & align & EM.C(61905))
        sb.Append(EM.C(61997) & align & EM.C(61820))
        sb.Append(EM.C(62052))
        sb.Append(EM.C(62179))
        sb.Append(EM.C(62192))
        sb.Append(EM.C(62293) & m_Glyph & EM.C(62400))
        sb.Append(EM.C(62413))
        sb.Append(EM.C(62179))
        sb.Append(EM.C(62428) & m_LabelFirst & EM.C(62493))
        sb.Append(EM.C(62504))
        sb.Append(EM.C(62413))
        sb.Append(EM.C(62179))
        sb.Append(EM.C(62428) & m_LabelMiddle & EM.C(62493))
        sb.Append(EM.C(62621))
        sb.Append(EM.C(62413))
        sb.Append(EM.C(62179))
        sb.Append(EM.C(62428) & m_LabelLast & EM.C(62493))
        ' The counter writes the row number and the row count around EM.C(25462). Row 2 of 5,
        ' for example, gives "2", then that string, then "5".
        sb.Append(EM.C(62696) & row.ToString() & EM.C(25462) & rowCount.ToString() & EM.C(62493))
        sb.Append(EM.C(62413))
        sb.Append(EM.C(62759))
        sb.Append(EM.C(61825))
        sb.Append(EM.C(62759))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the tag between two rows.
    ''' </summary>
    Private Shared Function RowBreak() As String
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        ' This fixed string is written only between rows, never after the last one.
        sb.Append(EM.C(62776))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the separator between two cells of a pair.
    ''' </summary>
    Private Shared Function CellSeparator() As String
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        ' PairHtml places this separator between the first and second box of each strip.
        sb.Append(EM.C(62867))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the space between two boxes.
    ''' </summary>
    ''' <param name="width">The width of the space.</param>
    Private Shared Function Spacer(ByVal width As Integer) As String
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        ' The width is written as digits between two fixed strings. BuildHtml passes 3 between
        ' pairs and 2 between single boxes.
        sb.Append(EM.C(62940) & width.ToString() & EM.C(63017))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the tags at the start of the boxes of a row.
    ''' </summary>
    Private Shared Function BoxesStart() As String
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        ' BoxesStart and BoxesEnd bracket every row's boxes. EM.C(63238) here is also used
        ' inside BoxHtml and SideInfo.
        sb.Append(EM.C(63056))
        sb.Append(EM.C(63111))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the tags at the end of the boxes of a row.
    ''' </summary>
    Private Shared Function BoxesEnd() As String
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append(EM.C(62759))
        sb.Append(EM.C(63238))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Return the data of the photo-box field.
    ''' </summary>
    ''' <param name="index">The array iterator index.</param>
    ''' <returns>Row field as formatted string</returns>
    Private Shared Function BoxHtml(ByVal index As Integer) As String

        Dim box As DatasetItem
        Dim available As Boolean
        Dim bottomValue As Integer
        Dim topValue As Integer
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        ' A slot counts as a real box only when its index is below m_Count. Otherwise every
        ' value stays empty or 0.
        available = index < m_Count
        box = GetItem(index)

        Dim boxText As String = ""
        If available Then boxText = box.Name
        Dim boxColor As String = ""
        If available Then boxColor = box.DefinedType
        Dim boxStyle As String = ""
        If available Then boxStyle = box.DisplayUnit
        Dim boxContent As String = ""
        If available Then boxContent = box.Text
        topValue = 0
        If available Then topValue = box.Scale
        bottomValue = 0
        If available Then bottomValue = box.Length

        ' An unavailable or empty box has empty text, so infoHtml becomes EmptyCell.
        Dim infoHtml As String = FormatInfo(boxText, topValue, bottomValue)
        Dim emptyHtml As String = EmptyInfo()

        ' The show flags only switch between EM.C(63259) and EM.C(63308). InfoRow repeats the
        ' same choice.
        Dim topStyle As String = EM.C(63259)
        If m_ShowTopInfo Then topStyle = EM.C(63308)
        Dim sideStyle As String = EM.C(63259)
        If m_ShowSideInfo Then sideStyle = EM.C(63308)

        sb.Append(EM.C(63361))
        ' The box's colour and style strings go into the markup exactly as stored, with no
        ' escaping.
        sb.Append(EM.C(63446) & topStyle & EM.C(63513) & sideStyle & EM.C(21002) & boxColor & EM.C(63558) & boxStyle & EM.C(63585))
        sb.Append(EM.C(63238))
        sb.Append(EM.C(63598))
        sb.Append(SideInfo(boxColor, boxStyle, boxText, topValue, bottomValue))
        sb.Append(EM.C(63607))

        ' The main cell is picked in this order. Empty text gives the info placeholder sized
        ' by m_Width and m_Height. Layout 2 gives EmptyInfo at the same size. Missing content
        ' gives a fixed string. Otherwise the box's stored content is inserted raw.
        If boxText.Length = 0 Then
            sb.Append(EM.C(63654) & infoHtml & EM.C(63675) & m_Width & EM.C(63718) & m_Height & EM.C(63739))
        ElseIf m_Layout = 2 Then
            sb.Append(EM.C(63654) & emptyHtml & EM.C(63768) & m_Width & EM.C(63718) & m_Height & EM.C(63739))
        ElseIf boxContent.Length = 0 Then
            sb.Append(EM.C(63811))
        Else
            sb.Append(boxContent)
        End If

        sb.Append(EM.C(63824))
        sb.Append(EM.C(63841))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Generates the additional row of the infos
    ''' </summary>
    ''' <param name="color">The info color string.</param>
    ''' <param name="style">The info style string.</param>
    ''' <returns>The additional row as html table row.</returns>
    Private Shared Function InfoRow(ByVal color As String, ByVal style As String) As String

        ' InfoRow builds the same top and side style choice as BoxHtml but takes colour and
        ' style directly. PairHtml uses it for the upper strip of each pair.
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        Dim topStyle As String = EM.C(63259)
        If m_ShowTopInfo Then topStyle = EM.C(63308)
        Dim sideStyle As String = EM.C(63259)
        If m_ShowSideInfo Then sideStyle = EM.C(63308)
        sb.Append(EM.C(63854))
        sb.Append(EM.C(63909) & topStyle & EM.C(63513) & sideStyle & EM.C(21002) & color & EM.C(63558) & style & EM.C(63585))
        sb.Append(EM.C(62493))

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Generates the side info of a photobox.
    ''' </summary>
    ''' <param name="color">The info color string.</param>
    ''' <param name="style">The info style string.</param>
    ''' <param name="text">The info string data.</param>
    ''' <param name="top">The top value of the info.</param>
    ''' <param name="bottom">The bottom value of the info.</param>
    ''' <returns>The side info as html.</returns>
    Private Shared Function SideInfo(ByVal color As String, ByVal style As String, ByVal text As String, ByVal top As Integer, ByVal bottom As Integer) As String

        Dim isSimple As Boolean
        Dim boxType As DC.f
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim cellStyle As String
        Dim spaceText As String

        ' The info is formatted up front, but only the simple layout shows it. The split
        ' layout shows EmptyCell in both pieces instead.
        Dim info As String = FormatInfo(text, top, bottom)
        spaceText = EM.C(11456)
        ' Only boxes with text get EM.C(9867) as spacing text and have their colour appended
        ' to cellStyle.
        If text.Length > 0 Then spaceText = EM.C(9867)
        cellStyle = EM.C(63978)
        If text.Length > 0 Then cellStyle = EM.C(63991) & color

        isSimple = False
        Dim sideStyle As String = ""
        Dim sideColor As String = ""
        ' The colour reaches sideStyle only when side info is shown. Otherwise an empty colour
        ' is inserted.
        If m_ShowSideInfo Then sideColor = color

        ' The type is looked up from the box text, not from m_Face.
        boxType = GetBoxType(text)

        Select Case boxType
            Case DC.f.C
                isSimple = True
            Case DC.f.D
                isSimple = True
            Case DC.f.E
            Case DC.f.I
                isSimple = False
                sideStyle = EM.C(64004) & sideColor & EM.C(64027) & style
            Case DC.f.J
                isSimple = False
                sideStyle = EM.C(64044) & sideColor & EM.C(64027) & style
            Case DC.f.M
                isSimple = True
            Case DC.f.A
                isSimple = True
        End Select

        Dim leftWidth As Integer
        Dim rightWidth As Integer
        Dim emptyHtml As String

        If isSimple Then
            sb.Append(EM.C(64063))
            sb.Append(EM.C(64140) & info & EM.C(64161) & cellStyle & EM.C(64176) & m_Width & EM.C(63718) & m_Height & EM.C(64195) & spaceText & EM.C(64216))
        Else
            emptyHtml = EmptyCell()
            ' The right width comes from m_Width and the left width from m_Height. With
            ' m_Width "120" and m_Height "80", rightWidth is 90 and leftWidth is 50. A setting
            ' below 30 writes a negative number into the markup.
            rightWidth = CInt(m_Width) - 30
            leftWidth = CInt(m_Height) - 30

            sb.Append(EM.C(64231) & m_Height & EM.C(64322) & m_Width & EM.C(61820))
            sb.Append(EM.C(64492))
            sb.Append(EM.C(64140) & emptyHtml & EM.C(64161) & cellStyle & EM.C(64176) & rightWidth.ToString() & EM.C(64533))
            sb.Append(EM.C(63238))
            sb.Append(EM.C(64584))
            sb.Append(EM.C(64140) & emptyHtml & EM.C(64623) & cellStyle & EM.C(64640) & leftWidth.ToString() & EM.C(64681))
            sb.Append(EM.C(64736))
            ' The side style comes last, so for type E only EM.C(64807) follows.
            sb.Append(sideStyle & EM.C(64807))
        End If

        Return sb.ToString
    End Function

    Private Shared Function PairStart() As String
        ' This is the same string BoxHtml appends before its SideInfo.
        Return EM.C(63598)
    End Function

    Private Shared Function PairEnd() As String
        Return EM.C(64854)
    End Function

    ''' <summary>
    ''' Generates the html of two photoboxes side by side.
    ''' </summary>
    ''' <param name="firstIndex">The index of the first photobox.</param>
    ''' <param name="secondIndex">The index of the second photobox.</param>
    Private Shared Function PairHtml(ByVal firstIndex As Integer, ByVal secondIndex As Integer) As String

        Dim first As DatasetItem
        Dim second As DatasetItem
        Dim firstAvailable As Boolean
        Dim secondAvailable As Boolean
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        ' Both slots are fetched first. Each one's values are then kept only if its index is
        ' below m_Count, so a missing second box is drawn with empty text and 0 values.
        first = GetItem(firstIndex)
        second = GetItem(secondIndex)
        firstAvailable = firstIndex < m_Count
        secondAvailable = secondIndex < m_Count

        Dim text1 As String = ""
        If firstAvailable Then text1 = first.Name
        Dim color1 As String = ""
        If firstAvailable Then color1 = first.DefinedType
        Dim style1 As String = ""
        If firstAvailable Then style1 = first.DisplayUnit
        Dim top1 As Integer = 0
        If firstAvailable Then top1 = first.Scale
        Dim bottom1 As Integer = 0
        If firstAvailable Then bottom1 = first.Length
        Dim text2 As String = ""
        If secondAvailable Then text2 = second.Name
        Dim color2 As String = ""
        If secondAvailable Then color2 = second.DefinedType
        Dim style2 As String = ""
        If secondAvailable Then style2 = second.DisplayUnit
        Dim top2 As Integer = 0
        If secondAvailable Then top2 = second.Scale
        Dim bottom2 As Integer = 0
        If secondAvailable Then bottom2 = second.Length

        ' A pair is written as two strips. The first holds both InfoRows and the second both
        ' SideInfos, each separated by CellSeparator. The box's stored content (Y) is never
        ' shown in pairs.
        sb.Append(PairStart())
        sb.Append(InfoRow(color1, style1))
        sb.Append(CellSeparator())
        sb.Append(InfoRow(color2, style2))
        sb.Append(PairEnd())

        sb.Append(PairStart())
        sb.Append(SideInfo(color1, style1, text1, top1, bottom1))
        sb.Append(CellSeparator())
        sb.Append(SideInfo(color2, style2, text2, top2, bottom2))
        sb.Append(PairEnd())

        sb.Append("")
        Return sb.ToString

    End Function
End Class
