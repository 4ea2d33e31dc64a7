''' <summary>
''' Represents a static class to take an image screenshot
''' </summary>
Public Class IH

    ''' <summary>
    ''' BitBlt receives this raster operation, so the source pixels overwrite the destination
    ''' bitmap unchanged.
    ''' </summary>
    Private Const SRCCOPY As Int32 = &HCC0020 'Source copy constant

    ''' <summary>
    ''' All handles are declared as Int32, and Capture passes them between these functions
    ''' unchanged.
    ''' </summary>
    Private Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" ( _
                                              ByVal lpDriverName As String, _
                                              ByVal lpDeviceName As String, _
                                              ByVal lpOutput As String, _
                                              ByVal lpInitData As String) As Int32

    Private Declare Function CreateCompatibleDC Lib "GDI32" ( _
                                              ByVal hdc As Int32) As Int32

    Private Declare Function CreateCompatibleBitmap Lib "GDI32" ( _
                                              ByVal hdc As Int32, _
                                              ByVal nWidth As Int32, _
                                              ByVal nHeight As Int32) As Int32

    Private Declare Function SelectObject Lib "GDI32" ( _
                                              ByVal hdc As Int32, _
                                              ByVal hObject As Int32) As Int32

    Private Declare Function BitBlt Lib "GDI32" ( _
                                              ByVal hDestDC As Int32, _
                                              ByVal X As Int32, _
                                              ByVal Y As Int32, _
                                              ByVal nWidth As Int32, _
                                              ByVal nHeight As Int32, _
                                              ByVal hSrcDC As Int32, _
                                              ByVal xsource As Int32, _
                                              ByVal ysource As Int32, _
                                              ByVal dwRop As Int32) As Int32

    Private Declare Function DeleteObject Lib "GDI32" ( _
                                              ByVal hObject As Int32) As Int32

    Private Declare Function DeleteDC Lib "GDI32" ( _
                                              ByVal hDC As Int32) As Int32


    ''' <summary>
    ''' Creates a screenshot and saves it to the file.
    ''' </summary>
    ''' <param name="x">parameters of the screen</param>
    ''' <param name="y">parameters of the screen</param>
    ''' <param name="width">width</param>
    ''' <param name="height">height</param>
    ''' <param name="fileName">The file to save the image to.</param>
    Public Shared Sub O(ByVal x As Int32, ByVal y As Int32, ByVal width As Int32, ByVal height As Int32, ByVal fileName As String)

        ' Capture does the work. This overload saves with the format Image.Save picks from the
        ' file name call.
        Dim newImage As Bitmap = Capture(x, y, width, height)
        newImage.Save(fileName)

    End Sub

    ''' <summary>
    ''' Saves the image to the specified file system location.
    ''' </summary>
    ''' <param name="bounds">The screen region to capture.</param>
    ''' <param name="myFilename">The file to save the image to.</param>
    ''' <param name="format">The image format.</param>
    Public Shared Sub O(ByVal bounds As System.Drawing.Rectangle, ByVal myFilename As String, ByVal format As System.Drawing.Imaging.ImageFormat)

        Dim newImage As Bitmap
        Dim total_height As Int32
        Dim total_width As Int32

        ' The rectangle is unpacked into origin and size. Bounds (100, 50, 640, 480) copy
        ' screen pixels from x 100 to 739 and y 50 to 529 into a 640×480 bitmap.
        Dim total_x As Int32 = bounds.Left
        Dim total_y As Int32 = bounds.Top
        total_width = bounds.Width
        total_height = bounds.Height

        newImage = Capture(total_x, total_y, total_width, total_height)
        newImage.Save(myFilename, format)
    End Sub


    ''' <summary>
    ''' Creates a screenshot of a region
    ''' </summary>
    ''' <param name="x">parameters of the region</param>
    ''' <param name="y">parameters of the region</param>
    ''' <param name="width">width</param>
    ''' <param name="height">height</param>
    ''' <returns>Image</returns>
    Private Shared Function Capture(ByVal x As Int32, ByVal y As Int32, ByVal width As Int32, ByVal height As Int32) As Bitmap
        ' The result stays Nothing unless the screen context, the memory context and the
        ' bitmap are all created.
        Dim newImage As Bitmap = Nothing

        Dim hDc As Int32
        Dim hMemDC As Int32
        Dim hBMP As Int32
        Dim hBMPOld As Int32

        ' The driver name comes from EM.C. The other three CreateDC arguments are passed as
        ' null strings.
        Dim strDriver As String = EM.C(65019)
        Dim strDevice As String = vbNullString
        Dim strOutput As String = vbNullString
        Dim lpInitData As String = vbNullString

        'Create a device context for the screen
        hDc = CreateDC(strDriver, strDevice, strOutput, lpInitData)
        If hDc <> 0 Then

            hMemDC = CreateCompatibleDC(hDc)
            If hMemDC <> 0 Then

                ' The bitmap is made compatible with the screen context, not the memory
                ' context, so it keeps the screen's colour format.
                hBMP = CreateCompatibleBitmap(hDc, width, height)
                If hBMP <> 0 Then

                    ' The bitmap has to be selected into the memory context before BitBlt so
                    ' that the copied pixels land in it. The handle that was there before is
                    ' kept to be restored.
                    hBMPOld = SelectObject(hMemDC, hBMP)

                    'Copy the screen to the memory device context
                    Dim result As Int32 = BitBlt(hMemDC, 0, 0, width, height, hDc, x, y, IH.SRCCOPY)

                    'Convert to Image
                    Dim Temp As New IntPtr(hBMP)
                    ' x and y are only source offsets. The copy always starts at 0,0 in the
                    ' bitmap.
                    newImage = Bitmap.FromHbitmap(Temp)

                    'Cleanup
                    Dim Ret As Int32 = DeleteObject(SelectObject(hMemDC, hBMPOld))
                End If
                ' Selecting the old object back returns hBMP, which DeleteObject then frees.
                ' Each context is deleted only if it was created, memory context first, then
                ' the screen context.
                DeleteDC(hMemDC)
            End If
            DeleteDC(hDc)
        End If

        Return newImage
    End Function


End Class
