Imports A

''' <summary>
''' EG.J from the start, as far as it goes with the blank hidden string table: the splash is
''' shown, then the culture step refuses its blank separators and its catch builds the error dialog
''' AF, whose base form MF stops in RibbonLook.mcSetup on a blank image name. J ends there, before
''' the start-up gates (DH.A, MG's Windows-version gate) and the licence.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ShowsSplash_ThenStopsBuildingTheCultureStepsErrorDialog()
        Dim failure As Exception = Nothing
        Dim splashShown As Boolean
        Dim cultureBefore, cultureAfter As String
        ' On a thread of its own, so the culture step can't touch the test thread's culture.
        Dim worker As New Threading.Thread(
            Sub()
                cultureBefore = Threading.Thread.CurrentThread.CurrentCulture.Name
                Try
                    EG.J()
                Catch ex As Exception
                    failure = ex
                End Try
                cultureAfter = Threading.Thread.CurrentThread.CurrentCulture.Name
                splashShown = LF.A.Visible
                LF.A.Dispose()
            End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.IsBackground = True
        worker.Start()
        Assert.True(worker.Join(20000), "EG.J went on into a modal step")

        Assert.True(splashShown)
        Assert.IsType(Of NullReferenceException)(failure)
        Assert.Matches("RibbonLook\.mcSetup[^\n]*\n[^\n]*MF\.GF[^\n]*\n[^\n]*AF\.InitializeControls[^\n]*\n(.*\n)?[^\n]*AF\.\.ctor[^\n]*\n(.*\n)?[^\n]*EG\.J", failure.StackTrace)
        Assert.Equal(cultureBefore, cultureAfter)
    End Sub

End Class
