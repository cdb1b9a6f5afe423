Imports System.Drawing
Imports System.IO

''' <summary>
''' Turns images into Base64 PNG text and back, so they fit string columns such as the task icon.
''' </summary>
Module mBitmapConverter
#Region "     var as [string] "

    ''' <summary>
    ''' Convert a file image to an image as [String]
    ''' </summary>
    ''' <param name="sImagePath">The image file path</param>
    Public Function BitmapToString(ByVal sImagePath As String) As String

        Try
            Dim objMS As New System.IO.MemoryStream
            Using b As New Bitmap(sImagePath)
                b.Save(objMS, Drawing.Imaging.ImageFormat.Png)
            End Using
            Return Convert.ToBase64String(objMS.ToArray)
        Catch ex As Exception
            ' A missing or unreadable file gives an empty string instead of an exception.
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Convert a file image to an image as [String]
    ''' </summary>
    ''' <param name="bImage">The image as bitmap</param>
    Public Function BitmapToString(ByVal bImage As Bitmap) As String

        Try
            Dim objMS As New System.IO.MemoryStream
            bImage.Save(objMS, Drawing.Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(objMS.ToArray)
        Catch ex As Exception
            ' A save failure gives an empty string instead of an exception.
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Convert an image as [String] to a bitmap
    ''' </summary>
    Public Function StringToBitmap(ByVal sImageData As String) As Bitmap

        Try
            Dim objMT As New System.IO.MemoryStream(Convert.FromBase64String(sImageData))
            Dim i As Image = Image.FromStream(objMT)
            Return CType(i, Bitmap)
        Catch ex As Exception
            ' Invalid Base64 or non-image data gives Nothing.
            Return Nothing
        End Try

    End Function

#End Region
End Module
