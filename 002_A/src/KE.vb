Option Strict On
Option Explicit On 


Public Class KE
	''' <summary>
	''' Raised with Start by OnSlideShowEvent and with ShowNextImage on every timer tick.
	''' Nothing in this class subscribes to it, so the counters only move when a listener passes
	''' the type back to SlideShowEventHandler.
	''' </summary>
	Public Event SlideShowEvent(ByVal sender As KE, ByVal eType As SlideShowEventEnum)
	Public Enum SlideShowEventEnum
		Start = 1

		ShowNextImage = 2

	End Enum

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		InitSlideShow()

	End Sub

#Region " Private Members "


	''' <summary>
	''' 1-based position of the slide now shown within the current loop. It is 0 until Start,
	''' and GetCurrentSlideShowSlide returns it.
	''' </summary>
	Private iEventCnt As Integer
	Private iSlideCnt As Integer

	Private iCurrentLoop As Integer
	''' <summary>
	''' Loop count read from the slide data. The timer stops when iCurrentLoop reaches it on the
	''' last slide.
	''' </summary>
	Private iNumLoopsOfSlides As Integer

	Private m_ip As OE

#End Region

	Public Function GetCurrentSlideShowSlide() As Integer
		Return iEventCnt
	End Function


	Public Function GetSlideOEContext() As OE
		Return m_ip
	End Function


	Private Sub InitSlideShow()

		iEventCnt = 0
		iSlideCnt = 0
		iCurrentLoop = 0
		iNumLoopsOfSlides = 0

		Return
	End Sub

	''' <summary>
	''' astrData is positional: 1 is the loop count, 2 the tick interval in milliseconds, 3 the
	''' slides per loop, 4 the data type and 5 the id (6 also holds the subtype for details). A
	''' short array throws IndexOutOfRangeException, and non-numeric counts make CInt throw.
	''' </summary>
	Public Sub LoadSlideShow(ByVal idConst As String, ByVal astrData As String())

		Const intDataLowerBound As Integer = 0		'Data starts at 0
		Const intIdConstId As Integer = (intDataLowerBound + 5)
		Const intSlidesPerPageId As Integer = (intDataLowerBound + 3)
		Const intTimeOnSlideId As Integer = (intDataLowerBound + 2)
		Const intNumLoopsOfSlidesId As Integer = (intDataLowerBound + 1)
		Const intSlideDataTypeId As Integer = (intDataLowerBound + 4)

		Dim iNumLoops As Integer
		Dim iTimer As Integer
		Dim iSlidesPerPage As Integer

		iNumLoops = CInt(astrData(intNumLoopsOfSlidesId))
		iTimer = CInt(astrData(intTimeOnSlideId))
		iSlidesPerPage = CInt(astrData(intSlidesPerPageId))

		Dim strSlideShow As String
		Dim strDataType As String = astrData(intSlideDataTypeId)

		iSlideCnt = iSlidesPerPage
		myTimer.Interval = iTimer
		iNumLoopsOfSlides = iNumLoops

		strSlideShow = ""

		' The NONE type, or any unmatched type, leaves strSlideShow as initialised above.
		Select Case strDataType
			Case OH.cSLIDE_SHOW_DATA_TYPE_GROUP
				Dim strSlideGroupId As String
				strSlideGroupId = astrData(intIdConstId)
				strSlideShow = OH.GetSlideShowByGroupId(idConst, strSlideGroupId)

			Case OH.cSLIDE_SHOW_DATA_TYPE_DIR
				Dim strDirName As String
				strDirName = astrData(intIdConstId)
				strSlideShow = OH.GetSlideShowByDirName(idConst, strDirName)

			Case OH.cSLIDE_SHOW_DATA_TYPE_DETAILS
				Dim strDetailsType As String
				Dim strDetailsSubType As String
				strDetailsType = astrData(intIdConstId)
				strDetailsSubType = astrData(intIdConstId + 1)
				strSlideShow = OH.GetSlideShowByDetails(idConst, strDetailsType, strDetailsSubType)

			Case OH.cSLIDE_SHOW_DATA_TYPE_NONE

			Case OH.cSLIDE_SHOW_DATA_TYPE_ALL_CONSTULTS
				strSlideShow = OH.GetAllSlideShowData(idConst)

		End Select


		If (strSlideShow = "") Then
			m_ip = Nothing
			Return
		End If

		Dim _xmlDoc As Xml.XmlDocument

		_xmlDoc = New Xml.XmlDocument
		' With no resolver, no external DTDs or entities are fetched while the slide XML is
		' parsed.
		_xmlDoc.XmlResolver = Nothing
		_xmlDoc.LoadXml(strSlideShow)

		m_ip = New OE(_xmlDoc.FirstChild)

	End Sub

	Public Sub OnSlideShowEvent()
		RaiseEvent SlideShowEvent(Me, SlideShowEventEnum.Start)
	End Sub

	Private Sub myTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myTimer.Tick
		RaiseEvent SlideShowEvent(Me, SlideShowEventEnum.ShowNextImage)

	End Sub

	''' <summary>
	''' Example with 3 slides and 2 loops: Start shows slide 1, and the ticks then show 2, 3
	''' (loop becomes 2), 1, 2, 3, after which the timer stops. Six slides are shown in all.
	''' </summary>
	Public Sub SlideShowEventHandler(ByVal eType As SlideShowEventEnum)
		Select Case eType
			Case SlideShowEventEnum.Start
				iEventCnt = 1
				iCurrentLoop = 1

				' Start resets both counters even if the timer is already running. It only
				' calls Start when the timer is stopped.
				If (myTimer.Enabled) Then
				Else
					myTimer.Start()
				End If
				UpdateControl()

			Case SlideShowEventEnum.ShowNextImage
				Dim bResult As Boolean
				bResult = UpdateNextSlideCntAndLoops()

				If (iEventCnt = iSlideCnt) Then
					If (iCurrentLoop = iNumLoopsOfSlides) Then
						myTimer.Stop()

					Else
						iCurrentLoop = iCurrentLoop + 1
					End If
				End If

		End Select

	End Sub

	''' <summary>
	''' Returns True whenever it moved to a slide. From the last slide it wraps to 1 only while
	''' iCurrentLoop is still within iNumLoopsOfSlides.
	''' </summary>
	Private Function UpdateNextSlideCntAndLoops() As Boolean

		If (iEventCnt < iSlideCnt) Then
			iEventCnt = iEventCnt + 1
			UpdateControl()
			Return True
		End If

		If (iEventCnt = iSlideCnt And iCurrentLoop <= iNumLoopsOfSlides) Then
			iEventCnt = 1	'reset so another slideshow
			UpdateControl()
			Return True
		End If

		Return False
	End Function


	''' <summary>
	''' Every change of iEventCnt calls this, so drawing the current slide belongs here.
	''' </summary>
	Private Sub UpdateControl()

	End Sub

	''' <summary>
	''' Reached from Dispose when disposing is True. The timer was also added to components, so
	''' components.Dispose, which runs afterwards, still disposes it after this field is
	''' cleared.
	''' </summary>
	Private Sub DisposeSlideShow()
		myTimer.Stop()
		If (Not (m_ip Is Nothing)) Then
			m_ip.I()
			m_ip = Nothing
		End If
		myTimer = Nothing
	End Sub


End Class
