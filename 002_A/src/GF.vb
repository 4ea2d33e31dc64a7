Option Explicit On
Option Strict On


Imports Telsavex.mc.mcDlgs.cmcFontName.mceName  'just to be clear that we are getting that specific value
Imports Telsavex.mc.mcDlgs.cmcFontSize.mceSize2  'just to be clear that we are getting that specific value
Imports Telsavex.mc.mcDlgs.cmcFontSize


''' <summary>
''' Holds one text frame's settings in public fields that setDefaults fills at construction. It also
''' keeps shared state common to every instance: the font name, the font size and three display
''' flags. getTextFrameFormatSettings and setTextFrameFormatSettings move the shared font settings
''' and the frame colours to and from a KF. GetFontSizeForDevice picks a base point size from the
''' Level of the frame that FG.A.UJ() returns and from the frame kind, then scales it by the percent
''' of the shared font size. The dialog BF creates new instances and fills these fields.
''' </summary>
Public Class GF

    ''' <summary>
    ''' Frame kinds; each one selects a single entry of the size table in GetFontSizeForDevice.
    ''' </summary>
    Public Enum DF
        TextFrame
        PageNumbers
        SeriesNumbers
        vOffsets
        hOffsets
    End Enum
    ''' <summary>
    ''' Detail levels. In GetFontSizeForDevice, PageDefaults gives the smallest base sizes and
    ''' Output the largest.
    ''' </summary>
    Public Enum CF
        PageDefaults
        SiteDefaults
        Output
    End Enum

    Public Enum EF
        TextColor
        ComponentColor
    End Enum

    ''' <summary>
    ''' Numbered from 1 so SetTextFrameSize can match a plain Integer against these values; 0 or
    ''' anything above 5 falls back to TopLeft.
    ''' </summary>
    Public Enum FF
        TopLeft = 1
        TopCenter = 2
        TopRight = 3
        BottomLeft = 4
        BottomCenter = 5
    End Enum

    Public _Position As FF
    Public IsSeries As Boolean
    Public AutoExpand As Boolean
    Public Visible As Boolean
    Public ShowPageTitle As Boolean
    Public ShowPageText As Boolean
    Public ShowPagePath As Boolean
    Public AutoExpandPageNumber As Boolean
    Public ShowPageDimensions As Boolean
    ''' <summary>
    ''' Set from BF's radio buttons and flipped by ChangeTextFramePosition.
    ''' </summary>
    Public ColorByCtrl As EF
    Public FrameForeColor As Color
    Public FrameBackColor As Color
    Public Level As CF
    ''' <summary>
    ''' BF maps True to the "Bottom" combo item and False to "Top".
    ''' </summary>
    Public SitePagePrintAtBottomOfPage As Boolean

    Public Sub New()
        setDefaults()
    End Sub

    Public Sub setDefaults()

        'Set these default values
        Me.ShowPageDimensions = True
        Visible = True
        _Position = FF.TopLeft
        Me.IsSeries = False
        Me.AutoExpand = True
        Me.ShowPageTitle = True
        Me.ShowPageText = True
        Me.ShowPagePath = False
        Me.AutoExpandPageNumber = True

        Me.ColorByCtrl = EF.TextColor
        Me.FrameForeColor = Color.Black
        Me.FrameBackColor = Color.Khaki

        Me.Level = CF.SiteDefaults

        Me.SitePagePrintAtBottomOfPage = True

    End Sub

    ''' <summary>
    ''' Flips only ColorByCtrl between its two values; _Position is left untouched.
    ''' </summary>
    Public Sub ChangeTextFramePosition()
        '--This procedure switches between component color and text color.
        Select Case ColorByCtrl
            Case EF.ComponentColor : ColorByCtrl = EF.TextColor
            Case EF.TextColor : ColorByCtrl = EF.ComponentColor
        End Select
    End Sub


    ''' <summary>
    ''' These shared fields exist once for the whole program, so changing one through any caller
    ''' affects every frame.
    ''' </summary>
    Private Shared _IsTextFrameTypeVisible As Boolean = False
    Private Shared _IsSeriesIdShowing As Boolean = False
    Private Shared _IsDateStampPt As Boolean = True
    Private Shared _mySetTextFrameFontName As Telsavex.mc.mcDlgs.cmcFontName.mceName = Telsavex.mc.mcDlgs.cmcFontName.mceName.fArial
    Private Shared _mySetTextFrameFontSize As Telsavex.mc.mcDlgs.cmcFontSize.mceSize2 = Telsavex.mc.mcDlgs.cmcFontSize.mceSize2.sMedium

    ''' <summary>
    ''' The date stamp flag starts True, unlike the other two shared flags, which start False.
    ''' </summary>
    Public Shared Function GetIsDateStampPt() As Boolean
        Return _IsDateStampPt
    End Function
    Public Shared Sub SetIsDateStampPt(ByVal theValue As Boolean)
        _IsDateStampPt = theValue
    End Sub
    Public Shared Sub ToggleIsDateStampPt()
        _IsDateStampPt = Not (_IsDateStampPt)
    End Sub

    ''' <summary>
    ''' The font name and size come from the shared fields, not from this instance. The two KG
    ''' colours are passed before this frame's back colour and fore colour, in that order.
    ''' </summary>
    Public Function getTextFrameFormatSettings() As KF

        Dim aColor As Drawing.Color = KG.CODE_view_text_bg_Color()
        Dim bColor As Drawing.Color = KG.CODE_view_text_fontattr_Color()

        Dim retval As New KF(
          GetTextFrameFontName(),
          GetTextFrameFontSize(),
          bColor,
          aColor,
          Me.FrameBackColor,
          Me.FrameForeColor
          )

        Return retval

    End Function

    ''' <summary>
    ''' The font setters are shared, so unpacking one KF changes the font for all frames. The whole
    ''' object is then handed to KG.SET_Color_Setting.
    ''' </summary>
    Public Sub setTextFrameFormatSettings(ByVal theFrameSettings As KF)
        'unpack the frame settings object "theFrameSettings" (KF)
        SetTextFrameFontName(theFrameSettings.mcpNameId())
        SetTextFrameFontSize(theFrameSettings.mcpSizeId())
        KG.SET_Color_Setting(theFrameSettings)
    End Sub

    ''' <summary>
    ''' Returns True only when the level actually changes. For example, SiteDefaults to Output
    ''' returns True, while SiteDefaults to SiteDefaults returns False and leaves the field as it
    ''' is.
    ''' </summary>
    Public Function SetLevel(ByVal theLevel As CF) As Boolean
        Dim aSomethingHasChanged As Boolean = False
        If Me.Level = theLevel Then
            'nop!!
        Else
            Me.Level = theLevel
            aSomethingHasChanged = True
        End If
        Return aSomethingHasChanged
    End Function


    'Get the actual size TO BE USED IN THE XTF
    Public Shared Function GetFontSizeForDevice(ByVal myTextFrameType As DF) As Integer
        Dim aFontSize, multiplier As Integer

        ' Because this method is shared, it reads the level from the frame FG.A.UJ() returns, not
        ' from any particular instance.
        Dim aTextFrameFormat As GF = FG.A.UJ()
        ' devicescaleFactor is a Double: the percent of the shared font size divided by 100.
        Dim myFormatLevel As CF = aTextFrameFormat.Level : Dim mySiteDefaultFontSize As New Telsavex.mc.mcDlgs.cmcFontSize(GF.GetTextFrameFontSize) : Dim devicescaleFactor = mySiteDefaultFontSize.mcFontSizePercent / 100.0 'convert % to decimal fraction

        ' Fallback size if the level matches no case below. SeriesNumbers is 10 at every level
        ' anyway.
        aFontSize = 10

        Select Case myFormatLevel
            Case CF.PageDefaults
                Select Case myTextFrameType
                    Case DF.TextFrame
                        aFontSize = 14
                    Case DF.PageNumbers
                        aFontSize = 12
                    Case DF.SeriesNumbers
                        aFontSize = 10
                    Case DF.vOffsets
                        aFontSize = 10
                    Case DF.hOffsets
                        aFontSize = 12
                End Select
            Case CF.SiteDefaults
                Select Case myTextFrameType
                    Case DF.TextFrame
                        aFontSize = 18
                    Case DF.PageNumbers
                        aFontSize = 16
                    Case DF.SeriesNumbers
                        aFontSize = 10
                    Case DF.vOffsets
                        aFontSize = 14
                    Case DF.hOffsets
                        aFontSize = 16
                End Select
            Case CF.Output
                Select Case myTextFrameType
                    Case DF.TextFrame
                        aFontSize = 20
                    Case DF.PageNumbers
                        aFontSize = 18
                    Case DF.SeriesNumbers
                        aFontSize = 10
                    Case DF.vOffsets
                        aFontSize = 16
                    Case DF.hOffsets
                        aFontSize = 18
                End Select
        End Select
        ' Worked example: SiteDefaults with TextFrame gives 18, and at 150 percent that becomes
        ' 27. CInt rounds halves to even, so 18 at 125 percent gives 22.5, which becomes 22.
        multiplier = CInt(aFontSize * devicescaleFactor)
        Return multiplier
    End Function

    Public Shared Function GetIsTextFrameTypeVisible() As Boolean
        Return _IsTextFrameTypeVisible
    End Function
    Public Shared Sub SetIsTextFrameTypeVisible(ByVal theValue As Boolean)
        _IsTextFrameTypeVisible = theValue
    End Sub
    Public Shared Sub ToggleIsTextFrameTypeVisible()
        _IsTextFrameTypeVisible = Not (_IsTextFrameTypeVisible)
    End Sub

    ''' <summary>
    ''' The argument is an Integer matched against the FF values, so SetTextFrameSize(3) sets
    ''' TopRight and SetTextFrameSize(9) sets TopLeft.
    ''' </summary>
    Public Sub SetTextFrameSize(ByVal theSize As Integer)
        Select Case theSize
            Case FF.TopLeft
                Me._Position = FF.TopLeft
            Case FF.TopCenter
                Me._Position = FF.TopCenter
            Case FF.TopRight
                Me._Position = FF.TopRight
            Case FF.BottomLeft
                Me._Position = FF.BottomLeft
            Case FF.BottomCenter
                Me._Position = FF.BottomCenter
            Case Else
                Me._Position = FF.TopLeft
        End Select
    End Sub

    Public Sub ToggleIsSeries()
        Me.IsSeries = Not Me.IsSeries
    End Sub

    Public Sub ClearIsSeries()
        Me.IsSeries = False
    End Sub

    ''' <summary>
    ''' An argument of False always returns False. An argument of True returns the IsSeries field of
    ''' the frame FG.A.UJ() returns, so the result is True only when both are True.
    ''' </summary>
    Public Shared Function ToggleShowSeriesNumbers(ByVal theVal As Boolean) As Boolean
        If Not theVal Then
            Return theVal
        Else
            Dim aApp As FG = FG.A
            Dim aGF As GF = aApp.UJ()
            Return aApp.UJ().IsSeries
        End If
    End Function

    Public Shared Sub ToggleIsSeriesIdShowing()
        _IsSeriesIdShowing = Not (_IsSeriesIdShowing)
    End Sub

    Public Shared Function IsSeriesIdShowing() As Boolean
        Return _IsSeriesIdShowing
    End Function

    ''' <summary>
    ''' Returns fArial from the field initialiser until SetTextFrameFontName or
    ''' setTextFrameFormatSettings changes it; the size likewise starts at sMedium.
    ''' </summary>
    Public Shared Function GetTextFrameFontName() As Telsavex.mc.mcDlgs.cmcFontName.mceName
        Return _mySetTextFrameFontName
    End Function
    Public Shared Sub SetTextFrameFontName(ByVal myVal As Telsavex.mc.mcDlgs.cmcFontName.mceName)
        _mySetTextFrameFontName = myVal
    End Sub
    Public Shared Function GetTextFrameFontSize() As Telsavex.mc.mcDlgs.cmcFontSize.mceSize2
        Return _mySetTextFrameFontSize
    End Function
    Public Shared Sub SetTextFrameFontSize(ByVal myVal As Telsavex.mc.mcDlgs.cmcFontSize.mceSize2)
        _mySetTextFrameFontSize = myVal
    End Sub

End Class
