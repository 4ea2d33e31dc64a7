''' <summary>
''' Represents a static class to take an image screenshot
''' </summary>
Public Class IH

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
        ' The screen region is copied into a bitmap of the same size with SourceCopy, so the
        ' pixels come over unchanged. x and y are only source offsets; the copy always starts at
        ' 0,0 in the bitmap.
        Dim newImage As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(newImage)
            g.CopyFromScreen(x, y, 0, 0, New Size(width, height), CopyPixelOperation.SourceCopy)
        End Using

        Return newImage
    End Function


End Class
