''' <summary>
''' Abstract base for items that carry a kind (f), a subtype (g), text identifiers and an XML node
''' kept as a string. The constructor stores the identifiers, then reads the display text, subtype
''' and serialized node from XML through setUiProperties; MB repeats that read whenever ZB, AC, BC
''' or CC produce a merged node. XB builds hierarchical labels from counters that all instances
''' share, so it must be called in document order: a kind-I item, then its kind-J items, each
''' followed by its kind-M items.
''' </summary>
Public MustInherit Class DC
	Inherits abstractMediaItem
	Implements System.IDisposable

#Region " Enums "
    ''' <summary>
    ''' Every Select in this class switches on these kinds; a kind with no matching Case leaves the
    ''' item unchanged.
    ''' </summary>
    Public Enum f
        A = 0
        C = 1
        D = 2
        E = 3
        I = 4
        J = 5
        M = 6
	End Enum

	''' <summary>
	''' Only readSubType assigns a value other than A, and only for kinds J and M.
	''' </summary>
	Public Enum g
		A = 0
		C = 51
		D = 61
        E = 62
        I = 63
        J = 64
	End Enum
#End Region

#Region " Members "

    Private disposed As Boolean = False
    '  pure mol props
    Protected I, J, M, N As String
    Protected O As DC.f
    Protected S As DC.g
    '  ui props
    Protected U, V As String

    ''' <summary>
    ''' These are shared by all instances, so XB's numbering depends on the order of calls across
    ''' every item; they stay at -1 and empty until a kind-I item is processed.
    ''' </summary>
    Private Shared residueNumber As Integer = -1
    Private Shared monomerNumber As Integer = -1
    Private Shared chainLabel As String = ""

#End Region

#Region " constructor "
    ''' <summary>
    ''' O must be set before setUiProperties runs, because readSubType switches on OB(); otherwise
    ''' the subtype would be read for the default kind A.
    ''' </summary>
    Sub New(ByVal A As DC.f, ByVal C As String, ByVal D As String, ByVal E As Xml.XmlNode)
        '
        '  save pure properties
        I = C
        J = ""
        M = ""
        ' N is lower-cased once here, and BC and CC pass it to OH through TB.
        N = D.ToLower()
        '
        O = A
        S = g.A
        '
        '  save ui properties
        setUiProperties(E)

    End Sub
#End Region

#Region " property Get methods "

	Public Function OB() As f
		Return O
	End Function

	Public Function PB() As g
		Return S
    End Function

    Public Function QB() As String
        Return I
    End Function

	Public Function RB() As String
		Return M
	End Function

	Public Function SB() As String
		Return J
	End Function

	Public Function TB() As String
		Return N
    End Function

    Public Function UB() As String
        Return U
    End Function

    Public Function VB() As String
        Return V
    End Function

#End Region

#Region " utilities "

	Public Shared Function WB(ByVal A As DC) As String
        Dim typeName As String = EM.C(10070)
		Select Case A.OB()
			Case DC.f.C
                typeName = EM.C(10073)
			Case DC.f.D
                typeName = EM.C(10088)
			Case DC.f.E
                typeName = EM.C(10101)
			Case DC.f.I
				typeName = EM.C(10101)
			Case DC.f.J
                typeName = EM.C(10116)
			Case DC.f.M
                typeName = EM.C(10127)
		End Select
		Return typeName
	End Function

    ' Description: 
    ' Creates runno or label and repno (and resno) of residues.
	Public Sub XB()
		' Kind C clears both labels, while D and E leave them untouched.
		Select Case OB()
			Case f.C
				J = ""
                M = ""
			Case f.D, f.E

			Case f.I

				' FC's label becomes the chain label used by every later J and M item, and the
				' monomer counter restarts so the next monomer is numbered 1.
				chainLabel = FC(QB())
                J = chainLabel
				M = J
				monomerNumber = 0

            Case f.J
				monomerNumber = monomerNumber + 1
				residueNumber = 0

				Dim fields(), parts() As String
                Dim upper, index As Integer
                Dim joined As String
                ' Drops the first four fields: with six fields, parts gets fields 4 and 5, J
                ' becomes "f4 f5 " and M becomes chainLabel, separator, "f4 f5", using the
                ' EM.C(828) separator.
                fields = Split(QB(), EM.C(828))
                upper = fields.Length - 5
                ReDim parts(upper)
				For index = 0 To parts.Length - 1
					parts(index) = fields(index + 4)
				Next index

                joined = Join(parts, EM.C(828))
                J = joined + EM.C(828)
                M = chainLabel + EM.C(828) + joined

            Case f.M
				residueNumber = residueNumber + 1
				Dim label As String
                ' For the second residue of the third monomer, the label is 3, separator, 2, and M
                ' prefixes the current chain label.
                label = monomerNumber.ToString + EM.C(828) + residueNumber.ToString
                J = label
                M = chainLabel + EM.C(828) + label

        End Select

    End Sub

	''' <summary>
	''' Case-insensitive attribute matching decides the subtype; kind J checks one attribute for one
	''' value, kind M checks another against four values, and anything unmatched gives g.A, as does
	''' kind A through the enum's default of zero.
	''' </summary>
	Private Function readSubType(ByVal A As System.Xml.XmlNode) As g
		Select Case OB()
			Case DC.f.C, DC.f.D, DC.f.E
				Return DC.g.A
			Case DC.f.I
				Return DC.g.A
			Case DC.f.J
				Dim kind As String = OH.FI(A.Attributes, OH.DD, "", False)
				If (String.Compare(kind, OH.FD, True) = 0) Then
					Return DC.g.C
				End If
				Return DC.g.A
			Case DC.f.M
				Dim kind As String = OH.FI(A.Attributes, OH.ED, "", False)
				If (String.Compare(kind, OH.GD, True) = 0) Then
					Return DC.g.D
				End If
				If (String.Compare(kind, OH.JD, True) = 0) Then
					Return DC.g.E
				End If
				If (String.Compare(kind, OH.KD, True) = 0) Then
					Return DC.g.I
                End If
                If (String.Compare(kind, OH.HD, True) = 0) Then
                    Return DC.g.J
                End If
				Return DC.g.A
		End Select
	End Function

    Public Shared Sub ZB(ByRef A As DC, ByVal C As DC)
        Dim defaultText As String = EM.C(10136)
        ' With no source item, only the display text changes; otherwise the two serialized nodes
        ' are combined by OH.SI and re-applied.
        If C Is Nothing Then
            A.U = defaultText
        Else
            Dim node As Xml.XmlNode = OH.SI(A.V, C.V)
            ' Kind-M items are cast to MC before MB is called, so a kind-M object that is not an
            ' MC throws InvalidCastException.
            If A.OB() = DC.f.M Then
                Dim residue As MC = CType(A, MC)
                residue.MB(node)
            Else
                A.MB(node)
            End If
        End If
	End Sub

    Public Shared Sub AC(ByRef A As DC, ByVal C As DC, ByVal D As JC)
        ' With no source item, A is left unchanged.
        If C Is Nothing Then
            Return
        End If

        Dim node As Xml.XmlNode = OH.TI(A.V, C, D)
        If A.OB() = DC.f.M Then
            Dim residue As MC = CType(A, MC)
            residue.MB(node)
        Else
            A.MB(node)
        End If
    End Sub

    Public Shared Sub BC(ByRef A As DC, ByRef C As DC)
		' Only a kind-J target is updated: its node is combined with A's node and lower-cased
		' name, then stored back re-serialized; the other kinds leave C unchanged.
		Select Case C.OB()
			Case DC.f.C
			Case DC.f.D
			Case DC.f.E
			Case DC.f.I
				Dim chainObj As JC = CType(C, JC)

			Case DC.f.J
				Dim monomer As KC = CType(C, KC)
				Dim node As Xml.XmlNode = OH.UI(monomer.V, A.V, A.TB())
				monomer.V = OH.RI(node, True)

			Case DC.f.M
		End Select
    End Sub

    Public Shared Sub CC(ByRef A As DC, ByRef C As DC)
		' Same flow as BC, but the nodes are combined through OH.VI.
		Select Case C.OB()
			Case DC.f.C
			Case DC.f.D
			Case DC.f.E
			Case DC.f.I
				Dim chainObj As JC = CType(C, JC)

			Case DC.f.J
				Dim monomer As KC = CType(C, KC)
				Dim node As Xml.XmlNode = OH.VI(monomer.V, A.V, A.TB())
				monomer.V = OH.RI(node, True)

			Case DC.f.M
		End Select

    End Sub

#End Region

    ''' <summary>
    ''' Refreshes all three UI-derived fields from one node; the subtype depends on the already-set
    ''' kind.
    ''' </summary>
    Private Sub setUiProperties(ByVal A As Xml.XmlNode)

        U = OH.ZH(A, OH.N, "")

        S = readSubType(A)

	    V = OH.RI(A, True)
    End Sub

    ''' <summary>
    ''' Overrides can extend the refresh, and ZB and AC route merged nodes through here.
    ''' </summary>
    Protected Overridable Sub MB(ByVal A As System.Xml.XmlNode)
        setUiProperties(A)
    End Sub

#Region " IDisposable Support "

    'Implement IDisposable. 
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        NB(True)
    End Sub

	''' <summary>
	''' Only the first call frees anything; later calls just set the flag again.
	''' </summary>
	Protected Overridable Sub NB(ByVal A As Boolean)
		If Not (disposed) Then
			'  free shared (managed) resources
			If (OB() = DC.f.I) Then
            End If

			'  free unshared (managed) resources
			If A Then freeUnsharedObjects()
		End If
		disposed = True
	End Sub

	Private Sub freeUnsharedObjects()
		' After disposal the kind reads as A and the display text as EM.C(10163), so WB and XB
		' treat the item as the default kind.
		I = Nothing
		N = Nothing
		O = DC.f.A
        S = g.A
        U = EM.C(10163)
        V = ""
	End Sub

#End Region

    '  description:
    '   returns label of residue.
    '  parameters:
    '  remarks:
    '   format of label is "(three letter code)(number)(space)(secondary structure code)~(segid)"
    '
    '  a is like ALA 154  A~S1 or ASN 23
	Public Shared Function FC(ByVal A As String) As String

        Dim fields(), parts() As String
        Dim letterNumber As Integer
        Dim count, index As Integer

        fields = Split(A, EM.C(828))

        '  we are going to remove secondary structure code and segid
        '  a is like ALA 154  A~S1 or ASN 23
        count = fields.Length
        ' Upper bound 0 when fewer than five fields, else count-4: five fields give two parts,
        ' parts(0)=fields(2) and parts(1)=fields(4), so field 3 and fields 0 and 1 are dropped.
        ReDim parts(IIf(count < 5, 0, count - 4))
        For index = 0 To parts.Length - 1

            Select Case index
                Case 0
                    If count < 3 Then
                        parts(index) = ""
                    Else
                        parts(index) = fields(index + 2)
                    End If
                Case Else
                    parts(index) = fields(index + 3)
            End Select

        Next index

        ' fields(1) picks the prefix letter: 1 gives "A" and 2 gives "B", while 26 or more gives
        ' EM.C(10180); with 154 the prefix is EM.C(10180).
        letterNumber = CInt(Val(fields(1)))
        If letterNumber < 26 Then
            parts(0) = Chr(Asc("A") + letterNumber - 1) + parts(0)
        Else
            parts(0) = EM.C(10180) + parts(0)
        End If

        Return Join(parts, EM.C(828))

    End Function

End Class
