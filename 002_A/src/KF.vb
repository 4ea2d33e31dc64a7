Option Strict On
Option Explicit On

Imports Telsavex.mc.mcDlgs

''' <summary>
''' Font and colour record handed between GF, KG and dlgSampleMultiple: the font id, the size id,
''' the text foreground and background and the search foreground and background, in the order the
''' constructor takes them. The record is read-only once built.
''' </summary>
Public Class KF

    Private ReadOnly myNameId As cmcFontName.mceName
    Private ReadOnly mySizeId As cmcFontSize.mceSize2
    Private ReadOnly myFgText As Color
    Private ReadOnly myBgText As Color
    Private ReadOnly myFgSearch As Color
    Private ReadOnly myBgSearch As Color

    Public Sub New(ByVal aNameId As cmcFontName.mceName, ByVal aSizeId As cmcFontSize.mceSize2, _
                   ByVal aFgText As Color, ByVal aBgText As Color, ByVal aFgSearch As Color, ByVal aBgSearch As Color)
        myNameId = aNameId
        mySizeId = aSizeId
        myFgText = aFgText
        myBgText = aBgText
        myFgSearch = aFgSearch
        myBgSearch = aBgSearch
    End Sub

    Public Function mcpNameId() As cmcFontName.mceName
        Return myNameId
    End Function

    Public Function mcpSizeId() As cmcFontSize.mceSize2
        Return mySizeId
    End Function

    Public Function mcpFg_Text() As Color
        Return myFgText
    End Function

    Public Function mcpBg_Text() As Color
        Return myBgText
    End Function

    Public Function mcpFg_Search() As Color
        Return myFgSearch
    End Function

    Public Function mcpBg_Search() As Color
        Return myBgSearch
    End Function

End Class
