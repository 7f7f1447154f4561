' Edits the general settings held in frmMain.dsGeneral and saves them to an XML file in the
' application folder. It also offers two connection checks. Settings are key/value rows in the
' dataset's first table, and GetGeneralValue is the single lookup that every other routine uses to
' read them. The FTP test lists a directory using the stored address, credentials and timeouts.
' The API test calls CheckLicense, which sends an authenticated GET through SendJson, reads the
' JSON reply into APILoginResponseStatus and turns its code into a message, where an empty string
' means success.
Imports System.Web
Imports Newtonsoft.Json

Public Class frmGeneral
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveGeneralSettings()
    End Sub

    ''' <summary>
    ''' Every DBNull cell in every table becomes an empty string before the dataset is accepted and
    ''' written, so the saved file holds no null values.
    ''' </summary>
    Private Sub SaveGeneralSettings()
        ' Test to see if user didn’t put a DB Null values
        For Each table As Data.DataTable In frmMain.dsGeneral.Tables
            For Each row As DataRow In table.Rows
                For Each column As Data.DataColumn In table.Columns
                    If IsDBNull(row.Item(column.ColumnName)) Then
                        row.Item(column.ColumnName) = ""
                    End If
                Next
            Next
        Next

        ' Save data
        frmMain.dsGeneral.AcceptChanges()
        ' WriteSchema stores the table structure with the rows, so a later ReadXml can rebuild the
        ' columns even from an empty file.
        frmMain.dsGeneral.WriteXml(AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml", XmlWriteMode.WriteSchema)

        ' Message to User
        MsgBox("General Settings Saved!")
    End Sub

    Private Sub btnTestCon_Click(sender As Object, e As EventArgs) Handles btnTestCon.Click

        ' Only GetResponse is inside the Try, so a bad address or a failure while creating the
        ' request is not reported by the message boxes below.
        Dim request As System.Net.FtpWebRequest = System.Net.WebRequest.Create(GetGeneralValue("ftp"))

        request.Credentials = New System.Net.NetworkCredential(GetGeneralValue("user"), GetGeneralValue("pass"))
        ' Listing a directory serves as a lightweight check that both the login and the path work.
        request.Method = System.Net.WebRequestMethods.Ftp.ListDirectory

        ' A timeout is applied only when its setting is non-empty, and the text is converted
        ' implicitly to milliseconds, for example "30000" becomes 30 seconds.
        If GetGeneralValue("request_timeout") <> "" Then
            request.Timeout = GetGeneralValue("request_timeout")
        End If

        If GetGeneralValue("write_timeout") <> "" Then
            request.ReadWriteTimeout = GetGeneralValue("write_timeout")
        End If

        Try
            Dim response As System.Net.WebResponse = request.GetResponse()
            response.Close()

            MsgBox("Connection is Ok!")
        Catch ex As Exception
            MsgBox("Not good..." & "Message: " & vbNewLine & ex.Message)
        End Try

    End Sub

    Public Function GetGeneralValue(ByVal sKey As String) As String
        Dim sReturn As String = ""

        ' Sorting the view on "key" lets Find locate the row, and it returns -1 for a missing key,
        ' which leaves the result as "".
        Dim dvGeneral As New DataView(frmMain.dsGeneral.Tables(0), "", "key", DataViewRowState.CurrentRows)
        Dim rowIndex = dvGeneral.Find(sKey)

        If rowIndex > -1 Then
            If Not IsDBNull(dvGeneral.Item(rowIndex)("value")) Then
                ' The value has all newline pairs removed and is then trimmed, so " abc" followed
                ' by a newline becomes "abc".
                sReturn = dvGeneral.Item(rowIndex)("value").Replace(vbNewLine, "").Trim
            Else
                sReturn = ""
            End If
        End If

        Return sReturn
    End Function

    Private Sub btnTestApi_Click(sender As Object, e As EventArgs) Handles btnTestApi.Click
        Try
            Dim errorCheckLicense As String = CheckLicense()
            If errorCheckLicense = "" Then
                MsgBox("Plugin license is Ok!")
            Else
                MsgBox(errorCheckLicense)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds Basic authentication from apiuser and apipass, so user "a" with password "b" is sent
    ''' as the Base64 form of "a:b". It returns the whole response body as text.
    ''' </summary>
    Private Function SendJson(ByVal url As String, ByVal jsonContent As String, ByVal httpMethod As String) As String
        Dim req As Net.HttpWebRequest = DirectCast(Net.HttpWebRequest.Create(url), Net.HttpWebRequest)
        req.Method = httpMethod
        req.ContentType = "application/json"

        Dim user As String = GetGeneralValue("apiuser")
        Dim pass As String = GetGeneralValue("apipass")
        Dim byteData As Byte() = New Text.UTF8Encoding().GetBytes(user & ":" & pass)
        req.Headers("Authorization") = "Basic " & Convert.ToBase64String(byteData)

        Dim encoding As New Text.UTF8Encoding
        Dim byteArray As Byte() = encoding.GetBytes(jsonContent)
        ' ContentLength is always set, but the body is written only for POST, so a GET with ""
        ' declares a length of 0.
        req.ContentLength = byteArray.Length

        If httpMethod = "POST" Then
            'Send Json
            Using dataStream As IO.Stream = req.GetRequestStream
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        End If

        'Get response
        Using res As Net.HttpWebResponse = DirectCast(req.GetResponse, Net.HttpWebResponse)
            Dim reader As New IO.StreamReader(res.GetResponseStream)
            Dim strResult As String = reader.ReadToEnd
            reader.Close()
            Return strResult
        End Using

    End Function

    ''' <summary>
    ''' These are the numeric values expected in ResponseStatus.Code.
    ''' </summary>
    Enum APILoginResponseCode As Integer
        Authorized = 1
        Disabled = 2
        NoLicense = 3
        NotExists = 4
    End Enum

    Public Function CheckLicense() As String
        Dim errorMessage As String = ""

        Dim authorizeURI As String = GetGeneralValue("authorizeurl")
        Dim sPlugin As String = GetGeneralValue("plugin")

        'Lets check if user has license for selected plugin
        Dim responseString As String = SendJson(HttpUtility.UrlPathEncode(authorizeURI + "?pluginId=" + IIf(sPlugin = "", "generic", sPlugin)), "", "GET")
        Dim response As APILoginResponseStatus = JsonConvert.DeserializeObject(responseString, GetType(APILoginResponseStatus))
        Select Case response.ResponseStatus.Code
            Case APILoginResponseCode.NotExists
                errorMessage = "User name or password are incorrect." & vbNewLine & "Please try again."
            Case APILoginResponseCode.Disabled
                errorMessage = "Account Expired." & vbNewLine & "Please contact BELLATRO."
            Case APILoginResponseCode.NoLicense
                errorMessage = "This account does not have Plugin License." & vbNewLine & "Please contact BELLATRO."
            ' Authorized leaves the message empty, which btnTestApi_Click reads as a valid
            ' license.
            Case APILoginResponseCode.Authorized
            Case Else
                ' Any unrecognised code is shown together with the code and message returned by
                ' the server.
                errorMessage = "Got an error from Zendanor's web API. Please check if FTP is enabled for the account. " & "Error Code: " & response.ResponseStatus.Code & " " & "Error Message: " & response.ResponseStatus.Message
        End Select
        Return errorMessage
    End Function
End Class

''' <summary>
''' Shape of the JSON that the authorize endpoint returns, filled by JsonConvert.
''' </summary>
Public Class APILoginResponseStatus
    Public ResponseStatus As APIResponse
    Public UserID As String
    Private _ApiToken As String

    ''' <summary>
    ''' The setter stores the GUID in its standard hyphenated text form, so a braced GUID loses its
    ''' braces; any text that is not a GUID is rethrown with the parse error as its inner exception.
    ''' </summary>
    Public Property ApiToken As String
        Set(value As String)
            Try
                _ApiToken = Guid.Parse(value).ToString
            Catch ex As Exception
                Throw New Exception("ApiToken must be a valid GUID", ex)
            End Try
        End Set
        Get
            Return _ApiToken
        End Get
    End Property

    Class APIResponse
        Public Code As String
        Public Message As String
    End Class

End Class
