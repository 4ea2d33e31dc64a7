''' <summary>
''' Represents a class with defined UI and form components and their tooltips.
''' </summary>
Public Class JH

    ''' <summary>
    ''' Represents a tooltip for enabled components.
    ''' </summary>
    Private m_EnabledTips As ToolTip

    ''' <summary>
    ''' Represents a tooltip for disabled components.
    ''' </summary>
    Private m_DisabledTips As ToolTip


    ''' <summary>
    ''' Creates a new instance for the defined components and their tooltips.
    ''' </summary>
    ''' <param name="form">The form with the defined components</param>
    Public Sub New(ByRef form As FG)

        ' Two separate ToolTip objects cover the same fifteen controls with different texts.
        ' Only one is active at a time, so a control shows either its enabled text or its
        ' disabled text.
        Me.m_EnabledTips = New ToolTip()
        m_EnabledTips.AutoPopDelay = 5000 ' 5 sek
        m_EnabledTips.InitialDelay = 1000 ' 1 sec
        m_EnabledTips.ReshowDelay = 500 ' 500ms
        ' ShowAlways lets tips appear even when the owning form is not the active window.
        m_EnabledTips.ShowAlways = True
        m_EnabledTips.Active = True

        Me.m_DisabledTips = New ToolTip()
        m_DisabledTips.AutoPopDelay = 5000 ' 5 sek
        ' Disabled tips wait 1.5 s before showing, compared with 1 s for enabled tips.
        m_DisabledTips.InitialDelay = 1500 ' 1.5 sec
        m_DisabledTips.ReshowDelay = 500 ' 500ms
        m_DisabledTips.ShowAlways = True
        ' The disabled set starts inactive, and D switches it on.
        m_DisabledTips.Active = False

        ' Both ToolTip objects must exist before these calls, because each Set method writes
        ' into one of them.
        SetEnabledTips(form)
        Me.SetDisabledTips(form)
    End Sub

    ''' <summary>
    ''' Sets the enable flag for the tooltips to inform the user that the object is disabled.
    ''' </summary>
    ''' <param name="settings">The dialog window for the status of tooltips.</param>
    Public Sub D(ByVal settings As GF)

        ' One DB value turns exactly one set on. True shows the enabled texts, and False shows
        ' the disabled texts.
        Me.m_EnabledTips.Active = settings.SitePagePrintAtBottomOfPage
        Me.m_DisabledTips.Active = Not settings.SitePagePrintAtBottomOfPage

    End Sub

    ''' <summary>
    ''' Sets the tooltip information of a component.
    ''' </summary>
    ''' <param name="form">The form with the component.</param>
    ''' <param name="text">The tool tip information</param>
    Public Sub E(ByRef form As FG, ByVal text As String)

        ' This replaces the WD text that the constructor set in both tooltips, so WD shows the
        ' same text whatever the DB state.
        Me.m_EnabledTips.SetToolTip(form.myBtnTitleTools, text)
        Me.m_DisabledTips.SetToolTip(form.myBtnTitleTools, text)
    End Sub

    ''' <summary>
    ''' Sets the tooltips for the enabled buttons
    ''' </summary>
    ''' <param name="form">The components object for setting the tooltips.</param>
    Private Sub SetEnabledTips(ByRef form As FG)

        ' Each control gets one fixed text from EM.C. SetDisabledTips sets the same fifteen
        ' controls with other strings.
        Me.m_EnabledTips.SetToolTip(form.myBtnFrmClose, EM.C(23193))
        Me.m_EnabledTips.SetToolTip(form.myBtnFrmMaximize, EM.C(65034))
        Me.m_EnabledTips.SetToolTip(form.myBtnFrmMinimize, EM.C(65067))
        Me.m_EnabledTips.SetToolTip(form.myBtnTitleHelp, EM.C(8501))
        Me.m_EnabledTips.SetToolTip(form.myBtnTitleTools, EM.C(8462))
        Me.m_EnabledTips.SetToolTip(form.myBtnTitleRefresh, EM.C(65084))
        Me.m_EnabledTips.SetToolTip(form.myBtnFrmResize, EM.C(65099))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarPrev, EM.C(65112))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarNext, EM.C(65139))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarContents, EM.C(65158))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarBookmark, EM.C(65185))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarHistory, EM.C(65212))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarVoice, EM.C(65237))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarFullScreen, EM.C(65262))
        Me.m_EnabledTips.SetToolTip(form.myBtnToolbarSearch, EM.C(38185))

    End Sub

    ''' <summary>
    ''' Sets the tooltips for the disabled buttons
    ''' </summary>
    ''' <param name="form">The components object for setting the tooltips.</param>
    Private Sub SetDisabledTips(ByRef form As FG)

        Me.m_DisabledTips.SetToolTip(form.myBtnFrmClose, EM.C(65299))
        Me.m_DisabledTips.SetToolTip(form.myBtnFrmMaximize, EM.C(65334))
        Me.m_DisabledTips.SetToolTip(form.myBtnFrmMinimize, EM.C(65391))
        Me.m_DisabledTips.SetToolTip(form.myBtnTitleHelp, EM.C(65432))
        Me.m_DisabledTips.SetToolTip(form.myBtnTitleTools, EM.C(65451))
        Me.m_DisabledTips.SetToolTip(form.myBtnTitleRefresh, EM.C(65486))
        Me.m_DisabledTips.SetToolTip(form.myBtnFrmResize, EM.C(65521))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarPrev, EM.C(65558))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarNext, EM.C(65605))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarContents, EM.C(65644))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarBookmark, EM.C(65693))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarHistory, EM.C(65732))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarVoice, EM.C(65769))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarFullScreen, EM.C(65802))
        Me.m_DisabledTips.SetToolTip(form.myBtnToolbarSearch, EM.C(65847))

    End Sub

    ''' <summary>
    ''' Disposes the tooltips
    ''' </summary>
    Public Sub M()

        ' D and E use the tooltips disposed here, so M has to follow the last of those calls.
        Me.m_EnabledTips.Dispose()
        Me.m_DisabledTips.Dispose()

    End Sub
End Class
