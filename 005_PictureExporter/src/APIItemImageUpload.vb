''' <summary>
''' Pairs an object ID with an image record that already exists, holding the image type and stream
''' as strings.
''' </summary>
Public Class APIItemImageUpload
    Public objectID As String
    Public imageInfo As APIImageType = New APIImageType()
    Public Class APIImageType
        Public ImageType As String
        Public ImageStream As String
    End Class
End Class
