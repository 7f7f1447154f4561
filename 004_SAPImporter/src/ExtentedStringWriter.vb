' Wraps StringWriter so that its Encoding property reports the encoding given to the constructor
' instead of the one StringWriter reports by default.
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic

''' <summary>
''' Provide StringWriter with the right encoding. 
''' </summary>
Public NotInheritable Class ExtentedStringWriter
    Inherits StringWriter
    Private ReadOnly stringWriterEncoding As Encoding

    Public Sub New(desiredEncoding As Encoding)
        Me.stringWriterEncoding = desiredEncoding
    End Sub

    ''' <summary>
    ''' Only the reported encoding changes; the written text is still held as a .NET string.
    ''' </summary>
    Public Overrides ReadOnly Property Encoding As Encoding
        Get
            Return Me.stringWriterEncoding
        End Get
    End Property
End Class
