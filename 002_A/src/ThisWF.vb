Imports System.IO
Imports System.Xml
Imports System.Windows.Forms

'-----------------------------------------------------------------------------------------------------------------------------
' 2007 05 18
'-----------------------------------------------------------------------------------------------------------------------------
Public Class WF

    ''' <summary>
    ''' Cell table that ZB.C fills in LoadCells and ZB.D reloads per key. It is Nothing until J
    ''' runs and again after FC.
    ''' </summary>
    Private _cells As PC
    ''' <summary>
    ''' Created only in the constructor and released by FC, so M, N and SetPath cannot work on
    ''' this instance once FC has run.
    ''' </summary>
    Private _builder As CG
    Private _text As String

    ''' <summary>
    ''' ReDim with this upper bound gives 13 slots, indices 0 through 12, and both S and U check
    ''' against it.
    ''' </summary>
    Private Const MaxIndex As Integer = 12
    Private _values() As String

    ''' <summary>
    ''' _cells starts as Nothing so that J creates the table lazily on its first call.
    ''' </summary>
    Public Sub New()
        _builder = New CG
        ReDim _values(MaxIndex)
        _cells = Nothing
    End Sub

    ''' <summary>
    ''' The load runs in a fixed order: make sure _cells exists, fill and mark it in LoadCells,
    ''' shrink its storage, then give the builder the path of file AB inside folder ED(). A
    ''' later call reuses the same _cells object and loads into it again.
    ''' </summary>
    Public Sub J()
        If _cells Is Nothing Then
            _cells = New PC
        End If
        Me.LoadCells()
        ' Runs only after LoadCells has added and reloaded every row, so the shrink covers the
        ' final contents.
        _cells.TrimToSize()
        Me.SetPath()
    End Sub

    ''' <summary>
    ''' The builder has no path until SetPath has run through J, so this and N depend on J
    ''' having been called first.
    ''' </summary>
    Public Function M() As String
        Return _builder.I()
    End Function

    Public Function N(ByVal first As String, ByVal second As String, ByVal third As String) As String
        Return _builder.N(first, second, third)
    End Function


    Private Sub SetPath()
        Dim path As String
        Dim fileName As String = Telsavex.mc.mcGlobals.cmcFiles.AB
        ' The folder from ED() and the name AB are joined with no separator added, so ED()
        ' must supply any trailing separator.
        path = Telsavex.mc.mcGlobals.cmcFiles.ED() & fileName
        _builder.D(path)
    End Sub

    ''' <summary>
    ''' An index outside 0 to 12 is ignored without notice; for example S(13, "x") changes
    ''' nothing.
    ''' </summary>
    Public Sub S(ByVal index As Integer, ByVal value As String)
        If index >= 0 And index <= MaxIndex Then
            _values(index) = value
        End If
    End Sub

    ''' <summary>
    ''' Gives "" for an index outside 0 to 12, but gives Nothing for an in-range slot that S
    ''' never set.
    ''' </summary>
    Public Function U(ByVal index As Integer) As String
        If index >= 0 And index <= MaxIndex Then
            Return _values(index)
        End If
        Return ""
    End Function

    Public Sub V(ByVal value As String)
        _text = value
    End Sub

    Public Function W() As String
        Return _text
    End Function

    ''' <summary>
    ''' These steps must stay in this order. MarkRows needs the filled table. ShowProgress needs
    ''' a nonzero marked count as its divisor. JB, IB, ResetCells and KB run only after every
    ''' marked key has been reloaded.
    ''' </summary>
    Private Sub LoadCells()
        Dim yb As New ZB
        yb.C(Telsavex.mc.mcGlobals.cmcFiles.ED(), Telsavex.mc.mcGlobals.cmcFiles.D, _cells)
        Dim xs As Integer = Me.MarkRows()
        ' A zero count covers both an empty table and a table where RB finds no cell for key
        ' D. The user is shown the ED() folder and the application is asked to close.
        If xs = 0 Then
            Dim msg As String
            Dim sTitle As String = EM.C(6409)
            msg = EM.C(38977) & Telsavex.mc.mcGlobals.cmcFiles.ED()
            MessageBox.Show(msg, sTitle)
            ' Application.Exit only asks the open forms to close and then returns, so the Exit
            ' Sub is what stops the remaining load steps.
            Application.Exit()
            Exit Sub
        End If
        Me.ShowProgress(xs)
        yb = Nothing
        _cells.JB()
        _cells.IB()
        Me.ResetCells()
        _cells.KB()
    End Sub

    ''' <summary>
    ''' Walks every row and column. For each cell whose GC() is True it reports progress and
    ''' calls TC() on it as an IC. When TC() returns True, it reloads that cell's key from the
    ''' ED() folder with a fresh ZB. count only sets the spacing of the progress steps.
    ''' </summary>
    Private Sub ShowProgress(ByVal count As Integer)
        Dim col As Integer
        Dim colCount As Integer
        Dim n As Integer = 1
        Dim out As Boolean
        Dim row As Integer
        Dim rowCount As Integer
        Dim ke As FC
        Dim lc As IC
        Dim tc As DC
        Dim zc As Integer = 30
        Dim yc As Integer = 85
        ' The 55-point span between 30 and 85 is split with integer division. For example,
        ' count 5 gives xc 11, so reports land at 36, 47, 58 and so on. A count above 55 gives
        ' xc 0, and every report then sits at 25.
        Dim xc As Integer = ((yc - zc) \ count)

        tc = Me.RB()

        rowCount = _cells.AB()
        For row = 1 To rowCount
            colCount = _cells.DB(row)
            For col = 1 To colCount
                ke = _cells.CB(row, col)
                ' Every cell the loops return must also be an IC, or CType throws.
                lc = CType(ke, IC)
                If ke.GC() Then
                    ' n starts at 1, so even the first report is one step above 25.
                    LF.A.AB(25 + n * xc, EM.C(39044))
                    out = lc.TC()
                    n += 1
                    If out Then
                        Dim xb As New ZB
                        ' The reload uses the cell's own key from TB() and passes False as the
                        ' third argument, the same as AB does.
                        xb.D(Telsavex.mc.mcGlobals.cmcFiles.ED(), ke.TB(), False, _cells)
                        xb = Nothing
                    End If
                End If
            Next
        Next
    End Sub


    '---------------------------------------------------------------------------------------------------------------
    ' _cells(column = 5 , length >= 6 ) 
    ' _cells(column > 5 , length >= column + 1 )
    ' length = 5 + (marked count) + p
    '---------------------------------------------------------------------------------------------------------------
    Public Sub AB(ByVal key As String)
        ' Handles a single key: HB on the table, a reload of that key from the ED() folder, a
        ' shrink, then the same XB pass over every cell that a full load ends with.
        _cells.HB(key)
        Dim yb As New ZB
        yb.D(Telsavex.mc.mcGlobals.cmcFiles.ED(), key, False, _cells)
        yb = Nothing
        _cells.TrimToSize()
        Me.ResetCells()
    End Sub

    ''' <summary>
    ''' Enumerates _cells as DictionaryEntry pairs and calls XB on each value, so every value
    ''' stored in the table must be a DC.
    ''' </summary>
    Private Sub ResetCells()
        Dim kvp As DictionaryEntry
        Dim wz As DC
        For Each kvp In _cells
            wz = CType(kvp.Value, DC)
            wz.XB()
        Next
    End Sub


    ''' <summary>
    ''' Builds an XML fragment for the key's cell and the rows after it, nesting elements by
    ''' column depth. A deeper column opens a child. An equal column closes the previous
    ''' sibling. A shallower column closes one extra element for each column stepped back.
    ''' withPrefix chooses whether each child's text is SB() joined to UB(), or UB() alone.
    ''' </summary>
    Public Function CB(ByVal key As String, ByVal withPrefix As Boolean) As String
        Dim b_marked As Boolean
        Dim ke As DC
        Dim sw As New System.IO.StringWriter
        Dim xtxd As New XmlTextWriter(sw)

        ' The lookup uses flag True, as PB(node) does. An unknown key skips all writing, and
        ' the writer's output then holds no elements.
        ke = Me.PB(key, True)


        If ke IsNot Nothing Then

            Dim cellRow, cellCol, col_diff, cellColMax As Integer
            Dim col_missing As Boolean
            Dim col_skipped As Boolean
            Dim col_newID, cellRowMax As Integer
            Dim txtcell As DC = ke

            xtxd.WriteStartElement(OH.I)
            xtxd.WriteAttributeString(OH.DC, txtcell.TB())

            ' The root's text element always carries SB() plus UB(), whatever withPrefix says.
            xtxd.WriteElementString(OH.N, txtcell.SB() & EM.C(15742) & txtcell.UB())

            ' Y gives the starting row position and W the key cell's column; that column is
            ' the reference depth for the first comparison.
            cellRow = _cells.Y(ke)
            cellColMax = _cells.W(ke)
            cellCol = 0
            col_diff = 0

            ' Positions from Y are scanned up to the table's Count, unless a missing or
            ' shallow row stops the scan first.
            cellRowMax = _cells.Count
            '--------------------------------------------------------------------------------------------
            '       
            ' _cells(column = 5 , length >= 5 ) 
            ' _cells(column > 5 , length >= column )
            ' length = 5 + (marked count) + p
            '--------------------------------------------------------------------------------------------
            For i As Integer = cellRow + 1 To cellRowMax

                ' A position with no cell ends the export. For example, with cellColMax 7,
                ' col_diff becomes 7 - 3 - 1 = 3, so four end elements are written and the
                ' loop exits.
                txtcell = _cells.E(i)
                If txtcell Is Nothing Then
                    col_skipped = True
                    col_missing = True
                    'close open cells by # of cols reached
                    col_diff = (cellColMax - 3)

                    'account for current row
                    col_diff -= 1

                Else
                    cellCol = _cells.W(txtcell)
                    col_skipped = False
                    'assume
                    col_diff = 0
                    col_missing = False

                    'close open cells by difference in columns
                    If cellCol <= cellColMax Then
                        ' At equal depth, only the element opened in the previous pass is
                        ' closed before the new sibling opens.
                        If cellCol = cellColMax Then
                            col_skipped = True
                            col_diff = 0
                        ElseIf cellCol < cellColMax Then
                            ' A shallower column of 5 or more closes the previous element plus
                            ' one per column stepped back. For example, going from column 8 to
                            ' column 6 writes three end elements.
                            col_skipped = True
                            col_diff = cellColMax - cellCol

                            'operate only on 1st 4 cols
                            ' assume if col 5 is missing, 
                            ' it means row ended w/cols 1-4 (or fewer)
                            ' else operate as in col_missing
                            If cellCol <= 4 Then
                                ' A cell at column 4 or less is treated as the end of the
                                ' block. For example, going from column 7 to column 3 gives
                                ' col_diff 7 - 3 - 1 = 3, so four end elements are written and
                                ' nothing is written for that cell.
                                col_missing = True
                                'close open cells by # of cols reached
                                col_diff = (cellColMax - 3)
                                'account for pending cellcol +=1
                                col_diff -= 1
                            End If
                        End If
                    End If
                End If

                ' A deeper column leaves col_skipped False, so nothing is closed and the new
                ' element nests inside the one still open.
                If col_skipped Then
                    xtxd.WriteEndElement()

                    For col_newID = 1 To col_diff
                        xtxd.WriteEndElement()
                    Next
                End If

                If col_missing Then Exit For

                ' Column 5 cells become OH.Y elements and deeper cells become OH.FB elements.
                If cellCol = 5 Then
                    xtxd.WriteStartElement(OH.Y)
                ElseIf cellCol > 5 Then
                    xtxd.WriteStartElement(OH.FB)
                End If

                xtxd.WriteAttributeString(OH.DC, txtcell.TB())
                ' Only kinds J and M carry a marked flag. It is read through GC.LC and written
                ' in the form given by OH.EI.
                Select Case txtcell.OB()
                    Case DC.f.J
                        Dim lineCell As GC
                        lineCell = CType(txtcell, GC)
                        b_marked = lineCell.LC()
                        xtxd.WriteAttributeString(OH.SC, OH.EI(b_marked))
                    Case DC.f.M
                        Dim multiCell As GC
                        multiCell = CType(txtcell, GC)
                        b_marked = multiCell.LC()

                        xtxd.WriteAttributeString(OH.SC, OH.EI(b_marked))
                End Select

                ' Only kinds C and D add an attribute; the other kinds listed here, and any
                ' kind not listed, add nothing.
                Select Case txtcell.PB()
                    Case DC.g.A
                    Case DC.g.C
                        xtxd.WriteAttributeString(OH.DD, OH.FD)

                    Case DC.g.D
                        xtxd.WriteAttributeString(OH.ED, OH.GD)
                    Case DC.g.E
                    Case DC.g.I
                    Case DC.g.J
                End Select

                If withPrefix Then
                    xtxd.WriteElementString(OH.N, txtcell.SB() & EM.C(15742) & txtcell.UB())
                Else
                    xtxd.WriteElementString(OH.N, txtcell.UB())
                End If
                ' The current column becomes the reference depth for the next row.
                cellColMax = cellCol
            Next

        End If

        xtxd.Flush()
        xtxd.Close()
        Return sw.ToString
    End Function

    Public Function DB(ByVal cell As DC) As DC
        Return _cells.I(cell)
    End Function

    Public Function EB(ByVal cell As DC) As DC
        Return _cells.J(cell)
    End Function

    Public Function FB(ByVal key As String) As DC
        Return _cells.D(key)
    End Function

    ''' <summary>
    ''' out stays False for both calls, so the comparison always uses IB with flag False on each
    ''' cell.
    ''' </summary>
    Public Function GB(ByVal first As DC, ByVal second As DC) As Boolean
        Dim foo, bar As String
        Dim out As Boolean = False
        foo = IB(first, out)
        bar = IB(second, out)
        Return (foo = bar)
    End Function

    ''' <summary>
    ''' Gives the cell that EB pairs with this cell, but only when both give the same IB string.
    ''' A Nothing cell, a Nothing partner or differing strings all give Nothing.
    ''' </summary>
    Public Function HB(ByVal cell As DC) As DC
        If cell Is Nothing Then Return Nothing
        Dim pf As DC = Me.EB(cell)
        If pf Is Nothing Then Return Nothing
        Dim b_same As Boolean = GB(cell, pf)
        If b_same Then
            Return pf
        End If
        Return Nothing
    End Function

    Public Function IB(ByVal cell As DC, ByVal flag As Boolean) As String
        Return _cells.U(cell, flag)
    End Function

    Public Function JB(ByVal cell As DC, ByVal flag As Boolean) As String
        Return _cells.V(cell, flag)
    End Function

    Public Function KB(ByVal cell As DC) As DC
        Return _cells.S(cell)
    End Function

    Public Function LB(ByVal cell As GC, ByVal flag As Boolean) As Boolean
        Return _cells.EB(cell, flag)
    End Function

    Public Function MB(ByVal cell As GC, ByVal flag As Boolean) As Boolean
        Return _cells.FB(cell, flag)
    End Function

    ''' <summary>
    ''' results.I clears the shared hit list and stores text in ZF.C. Only cells of kind M are
    ''' searched, each one cast to MC, so every kind M cell must be an MC.
    ''' </summary>
    Public Sub NB(ByVal text As String, ByVal results As ZF)
        results.I(text)
        Dim i As Integer

        Dim wz As DC
        Dim kc As MC
        Dim findstr As String
        Dim row As Integer
        Dim col As Integer

        Dim kvp As DictionaryEntry
        For Each kvp In _cells
            wz = CType(kvp.Value, DC)
            If wz.OB() = DC.f.M Then
                kc = CType(wz, MC)
                col = 0
                row = 1
                findstr = kc.UB()
                ' Matches reads the search text from ZF.C and the case rule from ZF.D. A hit
                ' on UB() is recorded once, with row 1 and column 0, and the per-value check
                ' is then skipped.
                If Matches(findstr, ZF.C, ZF.D) Then
                    results.E(wz, row, col)
                Else
                    'check every value
                    i = kc.XC()
                    ' Values 1 through XC() are checked, and each hit is recorded with its
                    ' row. An XC() of 0 or less checks nothing.
                    For row = 1 To i
                        findstr = kc.YC(row)
                        If Matches(findstr, ZF.C, ZF.D) Then
                            results.E(wz, row, col)
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' True when find occurs anywhere in text. IndexOf above 0 covers later positions and
    ''' StartsWith covers position 0; for example, in "abc", "bc" matches through IndexOf 1 and
    ''' "ab" through StartsWith. With ignoreCase, both strings are lowered with the current
    ''' culture first.
    ''' </summary>
    Private Function Matches(ByVal text As String, ByVal find As String, ByVal ignoreCase As Boolean) As Boolean
        Dim ret As Boolean = False
        Dim s2 As String = find
        If ignoreCase Then
            text = text.ToLower
            s2 = s2.ToLower
        End If
        ret = (text.IndexOf(s2) > 0)
        If Not ret Then
            ret = text.StartsWith(s2)
        End If
        Return ret
    End Function

    Public Function PB(ByVal node As OC) As DC
        If node Is Nothing Then Return Nothing
        ' The node's Tag is taken as the key string and looked up with flag True, the same as
        ' CB.
        Dim sKey As String = CStr(node.Tag)
        Return Me.PB(sKey, True)
    End Function

    Public Function PB(ByVal key As String, ByVal flag As Boolean) As DC
        Return _cells.N(key, flag)
    End Function

    Public Function QB(ByVal key As String) As DC
        Return _cells.O(key)
    End Function

    Public Function RB() As DC
        ' Looks up key D with flag False. MarkRows relies on this lookup to decide whether any
        ' marking happens at all.
        Return _cells.N(Telsavex.mc.mcGlobals.cmcFiles.D, False)
    End Function

    Public Function SB() As Integer
        Return _cells.AB()
    End Function

    Public Function TB(ByVal row As Integer) As Integer
        Return _cells.DB(row)
    End Function

    Public Function UB(ByVal row As Integer, ByVal col As Integer) As FC
        Return _cells.CB(row, col)
    End Function

    ''' <summary>
    ''' Gives the entry that follows cell by index in _cells when that entry is a JC, and
    ''' Nothing otherwise. A cell not in the table gives index -1, so the first entry is tested
    ''' instead.
    ''' </summary>
    Public Function VB(ByVal cell As IC) As JC
        Dim ret As JC = Nothing
        Dim idy As Integer = _cells.IndexOfValue(cell)
        Dim obj As Object = Nothing
        If idy + 1 < _cells.Count Then obj = _cells.GetByIndex(idy + 1)
        If TypeOf obj Is JC Then
            ret = CType(obj, JC)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Scans backward, from the last row to the first and from the last column to the first
    ''' within each row. After passing the key, it gives the key of the first GC() cell met,
    ''' which is the nearest such cell before the key. The key cell itself is never chosen,
    ''' since out is set only after the check. The result is "" when the key or a later match is
    ''' absent.
    ''' </summary>
    Public Function WB(ByVal key As String) As String
        Dim cl, x As Integer
        Dim ret As String = ""
        Dim out As Boolean = False
        Dim brk As Boolean = False
        Dim rw As Integer
        Dim rowCount As Integer = _cells.AB()
        rw = rowCount
        While rw >= 1 And Not brk
            x = _cells.DB(rw)
            cl = x
            While cl >= 1 And Not brk
                Dim txtcell As FC = _cells.CB(rw, cl)
                If out Then
                    If txtcell.GC() Then
                        ret = txtcell.TB()
                        brk = True
                    End If
                End If
                If key = txtcell.TB() Then
                    out = True
                End If
                cl -= 1
            End While
            rw -= 1
        End While
        Return ret
    End Function

    ''' <summary>
    ''' Forward counterpart of WB: gives the key of the nearest GC() cell after the given key,
    ''' or "" when there is none.
    ''' </summary>
    Public Function XB(ByVal key As String) As String
        Dim cl, x As Integer
        Dim ret As String = ""
        Dim out As Boolean = False
        Dim brk As Boolean = False
        Dim rw As Integer = 1
        Dim rowCount As Integer = _cells.AB()
        While rw <= rowCount And Not brk
            cl = 1
            x = _cells.DB(rw)
            While cl <= x And Not brk
                Dim txtcell As FC = _cells.CB(rw, cl)
                If out Then
                    If txtcell.GC() Then
                        ret = txtcell.TB()
                        brk = True
                    End If
                End If
                If key = txtcell.TB() Then
                    out = True
                End If
                cl += 1
            End While
            rw += 1
        End While
        Return ret
    End Function

    '===============================================================================================================
    Private Function MarkRows() As Integer
        ' Counts marked cells, not rows. For example, a row with two marked cells adds 2 to
        ' the count, calls HC on both cells, and calls HC once on that row's BB cell.
        Dim txtcell As DC
        Dim ifcell As Integer = 0
        txtcell = Me.RB()
        If txtcell IsNot Nothing Then
            Dim min_c, minc As Integer
            Dim b_markedRow As Boolean
            Dim xr As Integer
            Dim max_r As Integer = _cells.AB()
            Dim cellCol As FC
            Dim lncell As IC
            Dim TXT As String

            ' For an empty table the user is told and the application is asked to close. The
            ' loop then runs zero times and 0 is returned.
            If max_r = 0 Then
                Dim msg As String
                Dim sTitle As String = EM.C(6409)
                msg = EM.C(39085)
                Dim rslt As DialogResult = MessageBox.Show(msg, sTitle)
                Application.Exit()
            End If
            For xr = 1 To max_r
                Dim b_marked As Boolean
                b_markedRow = False
                minc = _cells.DB(xr)
                For min_c = 1 To minc
                    cellCol = _cells.CB(xr, min_c)
                    ' Every cell must also be an IC, because TC() on it decides whether the
                    ' cell is marked.
                    lncell = CType(cellCol, IC)
                    TXT = cellCol.TB()
                    b_marked = lncell.TC()
                    If b_marked Then
                        b_markedRow = True
                        ifcell += 1
                        cellCol.HC(b_marked)
                    End If
                Next
                If b_markedRow Then
                    ' BB(xr) is marked only when at least one cell in the row was marked.
                    cellCol = _cells.BB(xr)
                    cellCol.HC(b_markedRow)
                End If
            Next
        End If
        Return ifcell
    End Function

    Public Sub ZB()
    End Sub

    Public Sub AC()
    End Sub

    Private Sub ClearState()
    End Sub

    Public Sub CC(ByVal flag As Boolean)
    End Sub

    Private Sub WriteCells(ByRef writer As StreamWriter, ByVal nodes As XmlNodeList, ByVal key As String, ByVal index As Integer)
    End Sub

    Private Sub WriteCellRange(ByRef writer As StreamWriter, ByVal nodes As XmlNodeList, ByVal key As String, ByRef index As Integer, ByVal level As Integer)
    End Sub

    ''' <summary>
    ''' Empties and drops _cells, then releases the builder. J can rebuild _cells but not
    ''' _builder, so this must be the last call on the instance.
    ''' </summary>
    Public Sub FC()
        If _cells IsNot Nothing Then
            _cells.Clear()
            _cells = Nothing
        End If
        _builder.S()
        _builder = Nothing
    End Sub

End Class


'-----------------------------------------------------------------------------------------------------------------------------
' 2007 05 18
'-----------------------------------------------------------------------------------------------------------------------------
' single instance
Public Class XF
    '=====================================================================================================
    Public Shared A As DatasetItemCollection = Nothing
    Public Shared C As Boolean = False

    ''' <summary>
    ''' Does nothing while the shared flag C is True. Otherwise it creates the shared list on
    ''' first use and appends a record with empty text.
    ''' </summary>
    Public Sub D(ByVal senderType As DatasetItem.ParentKind, ByVal cell As DC, ByVal col As Integer, ByVal row As Integer)
        If XF.C Then Exit Sub
        If XF.A Is Nothing Then
            XF.A = New DatasetItemCollection()
        End If
        Dim txr As New DatasetItem(senderType, cell, col, row, "")
        XF.A.Add(txr)
    End Sub

    ''' <summary>
    ''' Clears the shared list and drops it, so the next D starts a fresh list.
    ''' </summary>
    Public Sub E()
        If A IsNot Nothing Then
            A.Clear()
            A = Nothing
        End If
    End Sub

End Class


'-----------------------------------------------------------------------------------------------------------------------------
' 2007 05 18
'-----------------------------------------------------------------------------------------------------------------------------
' single instance
Public Class YF

    '=====================================================================================================
    Public Shared J As Boolean
    Public Shared A As String = EM.C(39277)
    Public Shared C As String = EM.C(39310)
    Public Shared D As DatasetItemCollection = Nothing
    Public Shared E As String = ""
    ''' <summary>
    ''' Holds the path last opened through S. O preselects this path and U prefers it when
    ''' several files exist.
    ''' </summary>
    Private Shared _selectedPath As String = ""

    Public Shared Function M() As String
        Return _selectedPath
    End Function

    Public Shared Sub N(ByVal path As String)
        _selectedPath = path
    End Sub

    ''' <summary>
    ''' Lists the files in the MD() folder that match the pattern and wraps each one with its
    ''' title and the value True. The list is sorted with HG, bound to the combo, and the entry
    ''' for M() is selected when it is present.
    ''' </summary>
    Public Shared Sub O(ByVal combo As ComboBox)
        Dim ss As HG
        Dim dir As String = Telsavex.mc.mcGlobals.cmcFiles.MD()
        Dim x As Integer
        Dim rw As Boolean
        Dim paths() As String = System.IO.Directory.GetFiles(dir, EM.C(39142))
        Dim user As Telsavex.mc.mcGlobals.cmcFiles.smcUserFile = Nothing

        Dim alFiles As New ArrayList
        Dim title, filepath As String
        Dim idx As Integer
        ' UBound of an empty array is -1, so an empty folder binds an empty list.
        For x = 0 To UBound(paths)
            filepath = System.IO.Path.GetFileName(paths(x)) & EM.C(39153)
            title = OH.OJ(paths(x), OH.N, filepath)
            rw = True
            alFiles.Add(New Telsavex.mc.mcGlobals.cmcFiles.smcUserFile(paths(x), title, rw))
            ' The comparison is exact and case-sensitive. alFiles(x) at this point is the item
            ' added just above.
            If String.Compare(paths(x), M()) = 0 Then
                user = CType(alFiles(x), Telsavex.mc.mcGlobals.cmcFiles.smcUserFile)
            End If
        Next
        ss = New HG
        ' Sorting reorders the list, so the selected item's position is found afterwards with
        ' IndexOf instead of being reused from x.
        alFiles.Sort(ss)

        combo.DataSource = alFiles
        combo.DisplayMember = EM.C(39196)
        combo.ValueMember = EM.C(39211)
        ' mcPath stays Nothing when no file matched M(), and the combo then keeps its default
        ' selection.
        If user.mcPath IsNot Nothing Then
            idx = alFiles.IndexOf(user)
            combo.SelectedIndex = idx
        End If
    End Sub


    ''' <summary>
    ''' An existing file becomes the selected path, is loaded into D with sender kind D, and
    ''' sets J. A missing file is only reported through FG.A.
    ''' </summary>
    Public Sub S(ByVal path As String)
        If System.IO.File.Exists(path) Then
            N(path)
            D.LoadXMLFile(path, DatasetItem.ParentKind.Results)
            J = True
        Else
            Dim ee As FG = FG.A
            ee.HK(EM.C(39224) & path)
        End If
    End Sub

    ''' <summary>
    ''' Picks a file from the MD() folder and opens it through S. With 0 files, a new one is
    ''' created at ND() with content from DatasetItemCollection.NewDataset(A, C, False). With 1 file, that file is used.
    ''' With more, M() is preferred if it is listed, otherwise the first file.
    ''' </summary>
    Public Sub U()
        Dim dir As String = Telsavex.mc.mcGlobals.cmcFiles.MD()

        J = True

        If System.IO.Directory.Exists(dir) Then
            If D Is Nothing Then
                D = New DatasetItemCollection
            End If
            Dim paths() As String = System.IO.Directory.GetFiles(dir, EM.C(39142))

            Dim pth As String = ""

            Select Case paths.Length
                Case 0
                    pth = Telsavex.mc.mcGlobals.cmcFiles.ND()
                    Dim xFile As Boolean = Telsavex.mc.mcGlobals.cmcFiles.PC(pth, DatasetItemCollection.NewDataset(A, C, False))
                Case 1
                    pth = paths(0)
                Case Else
                    Dim k As Integer
                    Dim sc As String = M()

                    ' Array.IndexOf needs an exact match with the full path, as
                    ' Directory.GetFiles returns it.
                    k = Array.IndexOf(paths, sc)
                    If k > -1 Then
                        pth = paths(k)
                    Else
                        pth = paths(0)
                    End If
            End Select
            Me.S(pth)
        Else
            ' A missing folder is passed to cmcFiles.RC and U runs once more. Static locals in
            ' an instance method are kept per instance, so each YF retries only once in its
            ' lifetime.
            Dim bxx As Boolean = Telsavex.mc.mcGlobals.cmcFiles.RC(dir)
            'recursive b/c may create file
            Static retry As Boolean = True
            If retry Then
                retry = False
                Me.U()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the current cell from FG.A as a sender kind D entry in D, then calls OB and
    ''' beeps. D must already exist, so U or S has to have run first.
    ''' </summary>
    Public Sub V()
        Dim senderType As DatasetItem.ParentKind
        Dim xtr As DatasetItem
        Dim ee As FG
        Dim xc As DC
        Dim text As String = ""

        ee = FG.A
        xc = ee.VJ()
        Dim cl As Integer = ee.YJ()
        ' For kind C cells the row comes from BK() instead of AK.
        Dim rw As Integer = ee.AK(xc)
        If xc.OB() = DC.f.C Then
            rw = ee.BK()
        End If

        senderType = DatasetItem.ParentKind.Results
        xtr = New DatasetItem(senderType, xc, cl, rw, text)
        D.Insert(xtr)
        D.SaveXMLToFile()
        Beep()
        If ee.QE() IsNot Nothing Then
            ' Only mode FH.EH.C passes the cell on to QE().EB with True.
            Select Case ee.TJ()
                Case FH.EH.A
                Case FH.EH.C
                    ee.QE().EB(xc, True)
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Steps back through D with wraparound. For example, with Count 4 and Y 0, index 3 is
    ''' chosen. Y changes only when CB returns a record, which is then shown through NG.
    ''' </summary>
    Public Sub W()
        Dim txdr As DatasetItem
        Dim idx As Integer = D.Index
        If idx > 0 Then
            idx -= 1
        Else
            idx = D.Count - 1
        End If
        txdr = D.ItemT(idx)
        If txdr IsNot Nothing Then
            D.Index = idx
            Dim ee As FG = FG.A
            ee.NG(txdr)
        End If
    End Sub

    ''' <summary>
    ''' Steps forward with wraparound. For example, with Count 4 and Y 3, index 0 is chosen;
    ''' otherwise this behaves like W.
    ''' </summary>
    Public Sub Y()
        Dim txdr As DatasetItem
        Dim idx As Integer = D.Index
        If idx < (D.Count - 1) Then
            idx += 1
        Else
            idx = 0
        End If
        txdr = D.ItemT(idx)
        If txdr IsNot Nothing Then
            D.Index = idx
            Dim ee As FG = FG.A
            ee.NG(txdr)
        End If
    End Sub


    ''' <summary>
    ''' Calls SB on the shared list and drops it; U creates a new one when it next runs.
    ''' </summary>
    Public Sub Z()
        If D IsNot Nothing Then
            D.RestoreXML()
            D = Nothing
        End If
    End Sub
End Class

'-----------------------------------------------------------------------------------------------------------------------------
' 2007 05 18
'-----------------------------------------------------------------------------------------------------------------------------
Public Class ZF
    Public Shared A As DatasetItemCollection = Nothing
    Public Shared C As String = ""
    ''' <summary>
    ''' Case rule for WF.Matches; the default True makes searches ignore case.
    ''' </summary>
    Public Shared D As Boolean = True

    ''' <summary>
    ''' Appends a search hit with sender kind C and empty text, creating the shared list on
    ''' first use.
    ''' </summary>
    Public Sub E(ByVal cell As DC, ByVal row As Integer, ByVal col As Integer)
        If ZF.A Is Nothing Then
            ZF.A = New DatasetItemCollection()
        End If
        Dim senderType As DatasetItem.ParentKind
        senderType = DatasetItem.ParentKind.Info
        Dim xtr As New DatasetItem(senderType, cell, row, col, "")
        ZF.A.Add(xtr)
    End Sub

    '--------------------------------------------------------------------------------------------------------
    Public Sub I(ByVal text As String)
        ' Starts a new search by creating or clearing the hit list and storing the text that
        ' Matches will read.
        If ZF.A Is Nothing Then
            ZF.A = New DatasetItemCollection()
        Else
            ZF.A.Clear()
        End If
        C = text
    End Sub

    '--------------------------------------------------------------------------------------------------------
    Public Sub J()
        If A IsNot Nothing Then
            A.Clear()
            A = Nothing
        End If
    End Sub

End Class


'-----------------------------------------------------------------------------------------------------------------------------
' 2007 05 18
'-----------------------------------------------------------------------------------------------------------------------------
' single instance
Public Class AG
    '=====================================================================================================
    Private Shared _loaded As Boolean
    Public Shared A As String = EM.C(39517)
    Public Shared C As String = EM.C(39538)
    Public Shared D As DatasetItemCollection = Nothing
    Private Shared _folder As String = ""
    ''' <summary>
    ''' Path last opened by OpenFile. It is set only when the file already exists.
    ''' </summary>
    Private Shared _filePath As String = ""

    '=====================================================================================================
    Public Shared Property M() As Boolean
        Get
            Return _loaded
        End Get
        Set(ByVal value As Boolean)
            _loaded = value
        End Set
    End Property

    ''' <summary>
    ''' An existing file is loaded into D. A missing file is reported, created from DatasetItemCollection.NewDataset(A, C,
    ''' False), and then loaded anyway. Either way the loaded flag M is set back to False
    ''' afterwards.
    ''' </summary>
    Private Sub OpenFile(ByVal path As String)
        Dim senderType As DatasetItem.ParentKind
        senderType = DatasetItem.ParentKind.Results
        If System.IO.File.Exists(path) Then
            _filePath = path
            D.LoadXMLFile(path, senderType)
        Else
            Dim ee As FG = FG.A
            ee.HK(EM.C(39363) & path)
            Dim xBool As Boolean = Telsavex.mc.mcGlobals.cmcFiles.PC(path, DatasetItemCollection.NewDataset(AG.A, C, False))
            D.LoadXMLFile(path, senderType)
        End If
        M = False
    End Sub

    ''' <summary>
    ''' Opens the file named cmcFiles.Z inside an existing folder, creating D on first use. The
    ''' folder text and Z are joined with no separator added. A missing folder is reported
    ''' twice, through FG.A and a message box, and nothing is opened.
    ''' </summary>
    Public Sub O(ByVal folder As String)
        If System.IO.Directory.Exists(folder) Then
            _folder = folder
            If D Is Nothing Then
                D = New DatasetItemCollection
            End If
            Dim pth As String = folder & Telsavex.mc.mcGlobals.cmcFiles.Z
            Me.OpenFile(pth)
        Else
            Dim ee As FG = FG.A
            ee.HK(EM.C(39410) & folder)
            Dim dr As DialogResult = MessageBox.Show(EM.C(39451) & folder, EM.C(39496))
        End If
    End Sub

    ''' <summary>
    ''' Steps back through D with wraparound, as YF.W does, but shows the record through AH.
    ''' </summary>
    Public Sub S()
        Dim txdr As DatasetItem
        Dim idx As Integer = D.Index
        If idx > 0 Then
            idx -= 1
        Else
            idx = D.Count - 1
        End If
        txdr = D.ItemT(idx)
        If txdr IsNot Nothing Then
            D.Index = idx
            Dim ee As FG = FG.A
            ee.AH(txdr)
        End If
    End Sub

    ''' <summary>
    ''' Steps forward with wraparound and shows the record through AH; Y changes only when CB
    ''' returns a record.
    ''' </summary>
    Public Sub U()
        Dim txdr As DatasetItem
        Dim idx As Integer = D.Index
        If idx < (D.Count - 1) Then
            idx += 1
        Else
            idx = 0
        End If
        txdr = D.ItemT(idx)
        If txdr IsNot Nothing Then
            D.Index = idx
            Dim ee As FG = FG.A
            ee.AH(txdr)
        End If
    End Sub

    Public Sub V()
        If D IsNot Nothing Then
            D.RestoreXML()
            D = Nothing
        End If
    End Sub
End Class

'-----------------------------------------------------------------------------------------------------------------------------
' 2007 05 18
'-----------------------------------------------------------------------------------------------------------------------------
Public Class BG
    Public Shared A As DatasetItemCollection = Nothing
    Public Shared C As Boolean = True

    ''' <summary>
    ''' Requires AG.D to be loaded and BG.A to be assigned beforehand; nothing in this class
    ''' creates either one.
    ''' </summary>
    Public Sub D(ByVal cell As DC, ByVal col As Integer, ByVal row As Integer)
        Dim senderType As DatasetItem.ParentKind
        Dim xtr, xtr2 As DatasetItem
        Dim text As String = ""
        ' Looks up an earlier record by cell key, column and row, and copies its Y text, so
        ' the new entry keeps that text, or "" when there was no record.
        xtr2 = AG.D.ItemT(cell.TB(), col, row)
        If xtr2 IsNot Nothing Then
            text = xtr2.Text
        End If
        senderType = DatasetItem.ParentKind.Table

        xtr = New DatasetItem(senderType, cell, col, row, text)

        BG.A.Insert(xtr)
    End Sub

    ''' <summary>
    ''' Calls SB on the shared list and drops it; D cannot be used again until BG.A is assigned
    ''' again.
    ''' </summary>
    Public Sub E()
        If A IsNot Nothing Then
            A.RestoreXML()
            A = Nothing
        End If
    End Sub
End Class
