Imports System.Xml

Namespace Global.Telsavex.mc

    ''' <summary>
    ''' Names and readers for the table of contents that YB.AddChapterMenu turns into the File
    ''' menu's chapter entries. The table is the frame data the content hands over (WF.W), read the
    ''' way ZB reads it: the root (OH.C), its frame node (OH.D), one pane per category (OH.E) and in
    ''' each pane its doc panes, the chapter items (OH.I), titled by their OH.N subnode and carrying
    ''' the OH.XG slot, the OH.VC text and the OH.UC availability flag that UG.AB and IC use. The
    ''' names are OH's and read through to it; the readers hand the work to their twins in OH.
    ''' </summary>
    Public NotInheritable Class mccXmlParser

        Public Shared ReadOnly Property C_XPATH_TOC_ROOT As String
            Get
                Return Global.A.OH.C
            End Get
        End Property

        Public Shared ReadOnly Property C_XPATH_TOC_LIST_NODES As String
            Get
                Return Global.A.OH.D
            End Get
        End Property

        Public Shared ReadOnly Property C_XPATH_TOC_NODE As String
            Get
                Return Global.A.OH.E
            End Get
        End Property

        Public Shared ReadOnly Property C_TAG_CHAPTER_TYPE As String
            Get
                Return Global.A.OH.N
            End Get
        End Property

        Public Shared ReadOnly Property C_TAG_CHAPTER_ITEM As String
            Get
                Return Global.A.OH.I
            End Get
        End Property

        ''' <summary>
        ''' The element between chapter items that asks for a separator. Nothing in the tree names
        ''' it: a hidden string, so it reads as empty and matches no element.
        ''' </summary>
        Public Shared ReadOnly C_TAG_CHAPTER_CMD As String = ""

        Public Shared ReadOnly Property C_ATTRIBUTE_BOOK_DISPLAY As String
            Get
                Return Global.A.OH.XG
            End Get
        End Property

        Public Shared ReadOnly Property C_ATTRIBUTE_BOOK_TEXT As String
            Get
                Return Global.A.OH.VC
            End Get
        End Property

        Public Shared ReadOnly Property C_ATTRIBUTE_IS_DISABLED As String
            Get
                Return Global.A.OH.UC
            End Get
        End Property

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Text of the first node that key selects under node, or defaultValue (OH.ZH).
        ''' </summary>
        Public Shared Function GetXmlSubtreeNodeTextByKey(ByVal node As XmlNode, ByVal key As String, ByVal defaultValue As String) As String
            Return Global.A.OH.ZH(node, key, defaultValue)
        End Function

        ''' <summary>
        ''' Text of the named attribute, or defaultValue when it is missing (OH.FI).
        ''' </summary>
        Public Shared Function GetXmlAttributeValue(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As String, ByVal decode As Boolean) As String
            Return Global.A.OH.FI(attributes, name, defaultValue, decode)
        End Function

        ''' <summary>
        ''' The named attribute read as a flag, or defaultValue when it is missing (OH.EI).
        ''' </summary>
        Public Shared Function GetXmlAttributeValue(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As Boolean) As Boolean
            Return Global.A.OH.EI(attributes, name, defaultValue)
        End Function

        ''' <summary>
        ''' The node's identifier attribute (its file name), the key the chapter is opened by, as
        ''' ZB tags its doc panes (OH.HI).
        ''' </summary>
        Public Shared Function GetXmlAttributeValueByXPath(ByVal node As XmlNode) As String
            Return Global.A.OH.HI(node)
        End Function

    End Class

End Namespace
