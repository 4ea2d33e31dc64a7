''' <summary>
''' Toggles the interface panels between all off and their saved settings, keeping the saved flags
''' in its own fields while the panels are off.
''' </summary>
Public Class JG

    Private mvar_veBarciState As IG
    Private mvar_boRightChecked As Boolean
    Private mvar_boMidChecked As Boolean
    Private mvar_boTimeChecked As Boolean
    Private mvar_boShowTimeChecked As Boolean
    Private mvar_boLeftChecked As Boolean

    ''' <summary>
    ''' From A, it stores the current five flags, switches to C and clears them all; from C, it
    ''' switches back to A and writes the stored flags back.
    ''' </summary>
    Public Sub M()
        '============================================================
        Select Case mvar_veBarciState
            Case IG.A
                Call cmcGetInterface()
                mvar_veBarciState = IG.C
                Call cmcNone()
            Case IG.C
                mvar_veBarciState = IG.A
                Call cmcSetInterface()
        End Select
    End Sub

    '::member:: cmcInit
    '::kind:: new
    '::access:: public
    '::results:: 
    '::parameters:: 
    '::history::  Thursday, October 19, 2006
    '=========================================================

    Public Sub New()
        '============================================================
        mvar_veBarciState = IG.A
        ' Starts in A with the current settings already captured.
        Call cmcGetInterface()

    End Sub

    Private Sub cmcGetInterface()
        '============================================================

        Dim oShell As FG = FG.A
        Dim propertySettings As GF = oShell.UJ()

        ' You can't assume that the _PropertySettings object has been created
        ' yet.  If so, just return
        If propertySettings Is Nothing Then
            ' The stored flags keep their previous values, which are False on first use.
            Return
        End If

        ' We have a _PropertySettings object, so use it to persist the
        ' data elements

        mvar_boShowTimeChecked = propertySettings.ShowPagePath
        mvar_boLeftChecked = propertySettings.AutoExpandPageNumber
        mvar_boMidChecked = propertySettings.ShowPageTitle
        mvar_boTimeChecked = propertySettings.ShowPageText
        mvar_boRightChecked = propertySettings.AutoExpand

    End Sub

    Private Sub cmcSetInterface()
        Dim oShell As FG = FG.A
        oShell.UJ().ShowPagePath = mvar_boShowTimeChecked
        oShell.UJ().AutoExpandPageNumber = mvar_boLeftChecked
        oShell.UJ().ShowPageTitle = mvar_boMidChecked
        oShell.UJ().ShowPageText = mvar_boTimeChecked
        oShell.UJ().AutoExpand = mvar_boRightChecked
        ' FE.MB is called only when FE.Z disagrees with the restored D flag.
        If (mvar_boRightChecked <> oShell.myAreaSplitter.Z) Then
            oShell.myAreaSplitter.MB()
        End If
        oShell.RJ(True)
    End Sub

    Private Sub cmcNone()
        Dim oShell As FG = FG.A
        oShell.UJ().AutoExpandPageNumber = False
        oShell.UJ().ShowPagePath = False
        oShell.UJ().ShowPageTitle = False
        oShell.UJ().ShowPageText = False
        oShell.UJ().AutoExpand = False
        ' Here FE.MB runs only when FE.Z is True, since D has just been set to False.
        If oShell.myAreaSplitter.Z Then
            oShell.myAreaSplitter.MB()
        End If
        oShell.RJ(True)
    End Sub

    ''' <summary>
    ''' A means the panels are as saved; C means all are cleared, with the saved values held in this
    ''' class.
    ''' </summary>
    Public Enum IG As Integer
        A = 0
        C = 1
    End Enum
End Class
