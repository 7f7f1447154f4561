Imports System.Diagnostics
Imports System.ServiceProcess
Imports Newtonsoft.Json

''' <summary>
''' Runs the first wizard page: it takes an account email and password, checks them against a web
''' API on a background worker and, on success, hands over to frmMain_2. Next validates the input,
''' copies the credentials into shared fields and starts BackgroundWorker1, whose DoWork runs
''' LoginUser. Failure is reported only by putting a message in strResult, and RunWorkerCompleted
''' treats an empty strResult as success. LoginUser makes two GET calls through SendJson, stores the
''' token and a new client id in settings files, pushes the id to the cloud and restarts a service.
''' Exit paths share the isExitConfirmed flag.
''' </summary>
Public Class frmMain_1


    ''' <summary>
    ''' Result of the last login attempt: empty means success, any text is the message to show.
    ''' Written on the worker thread and read in RunWorkerCompleted.
    ''' </summary>
    Public strResult As String

    Private Sub frmMain_1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only a confirmed close ends the whole application; otherwise closing this form would
        ' leave the process without a visible window.
        If isExitConfirmed = True Then
            Application.Exit()
        End If
    End Sub
    Private Sub frmMain_1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ConfirmMessage() = True Then
            isExitConfirmed = True
        Else
            ' Cancelling keeps the form open when the user declines the confirmation.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Numeric codes compared with ResponseStatus.Code from the login API; LoginUser goes on only
    ''' for Authorized.
    ''' </summary>
    Public Enum APIResponseCode
        Authorized = 1
        Disabled = 2
        NoLicense = 3
        NotExists = 4
    End Enum

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WriteWizardLog("started 1st form")

        AddHandler Application.ApplicationExit, AddressOf OnApplicationExit

        ' Element 0 is the executable path, so Length > 1 means an argument was passed, such as
        ' the "admin" argument given to the elevated restart below.
        Dim args As String() = Environment.GetCommandLineArgs
        If args.Length > 1 Then
            WriteWizardLog("started 1st form with parameters")

        Else
            'Restart program and run as admin
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo
            startInfo.Verb = "runas"
            startInfo.FileName = AppDomain.CurrentDomain.BaseDirectory & AppDomain.CurrentDomain.FriendlyName
            ' This argument is what lets the elevated copy take the first branch instead of
            ' restarting again.
            startInfo.Arguments = "admin"
            WriteDebugLog("restarting As admin")

            Try
                Process.Start(startInfo)
            Catch ex As System.ComponentModel.Win32Exception
                ' The user declined the elevation prompt: the wizard ends without a restart.
                WriteErrorLog(ex.ToString)
            End Try
            ' The flag is set before exiting so the close handlers end the application instead of
            ' cancelling.
            isExitConfirmed = True
            Application.Exit()

        End If


        ' If reading the saved credentials throws, the error is logged and both fields stay as
        ' designed.
        Dim strSettingsFile As String = AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml"

        Try
            btnBack.Enabled = False
            txtUser.Text = GetSettings("apiuser", strSettingsFile)
            txtPass.Text = GetSettings("apipass", strSettingsFile)

        Catch ex As Exception
            WriteErrorLog(strSettingsFile & vbNewLine & ex.ToString)
        End Try

    End Sub

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click

        ' Reset so that an old error message cannot stop a later successful login.
        strResult = ""

        'check user and pass validations
        If txtPass.Text.Trim() <> "" And txtUser.Text.Trim() <> "" Then
            ' Both fields are trimmed and non-empty at this point; only then is the user name
            ' checked as an email.
            If EmailAddressChecker(txtUser.Text.Trim()) = False Then
                ShowMessage("Please enter a valid email as user name.")
                Exit Sub
            End If
        Else
            ShowMessage("Please fill in user name and password")
            Exit Sub
        End If
        picProgress.Visible = True
        btnNext.Enabled = False
        ' Copied into shared fields before the worker starts, because LoginUser saves these values
        ' from the worker thread.
        strUser = txtUser.Text.Trim
        strPass = txtPass.Text.Trim
        'login
        BackgroundWorker1.RunWorkerAsync()

        WriteWizardLog("finished entering Zendanor credentials : + " & strUser)

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        If ConfirmMessage() = True Then
            isExitConfirmed = True
            Application.Exit()
        End If
    End Sub

    Private Sub chkPass_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPass.CheckedChanged

        ' The box checked means the password is masked with "*".
        If chkPass.Checked = True Then
            txtPass.PasswordChar = "*"
        Else
            txtPass.PasswordChar = ""
        End If

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            LoginUser()

        Catch ex As Exception
            ' Any exception from LoginUser, including network or JSON errors, becomes this
            ' message, so RunWorkerCompleted shows it instead of advancing.
            strResult = "There is a problem connecting to Zendanor servers." & vbNewLine & _
                        "Please try again later."
            WriteErrorLog(ex.ToString)
            SendNotification(ex.ToString, GPCommon.Loggly.LogLevelType.Error, "LoginUser")

        End Try

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If strResult = "" Then
            ' The second worker only sends the start notification, so the next page does not wait
            ' on it.
            BackgroundWorker2.RunWorkerAsync()
            ' Hiding rather than closing keeps this form's closing handlers, and their exit
            ' prompt, from running.
            Me.Visible = False
            frmMain_2.Show()
        Else
            ShowMessage(strResult)
        End If
        picProgress.Visible = False
        btnNext.Enabled = True
    End Sub


    Private Function SendJson(ByVal url As String, ByVal jsonContent As String, ByVal httpMethod As String) As String
        WriteDebugLog("entered SendJson")

        ' Builds a request whose response body is returned as a string; any HTTP error status
        ' makes GetResponse throw to the caller.
        Dim httpRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
        WriteDebugLog(url)

        httpRequest.Method = httpMethod
        httpRequest.ContentType = "application/json"
        ' Credentials are read from the text boxes, not from the shared strUser and strPass
        ' fields.
        Dim strUser As String = txtUser.Text.Trim
        Dim strPass As String = txtPass.Text.Trim
        Dim byteArray() As Byte
        byteArray = New System.Text.UTF8Encoding().GetBytes(strUser & ":" & strPass)

        ' Basic authentication: the header is "Basic " followed by the Base64 of the UTF-8 bytes
        ' of "user:pass".
        httpRequest.Headers("Authorization") = "Basic " & Convert.ToBase64String(byteArray)
        WriteDebugLog(strUser)

        Dim encoding As New System.Text.UTF8Encoding
        Dim jsonByteArray() As Byte = encoding.GetBytes(jsonContent)
        ' ContentLength is set for every method, but the body is written only for POST; the GET
        ' calls here pass "" so the length is 0.
        httpRequest.ContentLength = jsonByteArray.Length
        ' Timeout is in milliseconds, so 120000 allows two minutes.
        httpRequest.Timeout = 120000

        If httpMethod = "POST" Then
            Using requestStream As System.IO.Stream = httpRequest.GetRequestStream()
                requestStream.Write(jsonByteArray, 0, jsonByteArray.Length)
            End Using
        End If

        Using httpResponse As System.Net.HttpWebResponse = httpRequest.GetResponse()
            Dim responseStream As New System.IO.StreamReader(httpResponse.GetResponseStream())
            Dim responseString As String = responseStream.ReadToEnd()
            WriteDebugLog(responseString)
            responseStream.Close()

            Return responseString
        End Using
    End Function

    Sub LoginUser()
        WriteWizardLog("Login User")

        'get token
        Dim jsonResult As String

        ' The auth URL from app settings gets the plugin id appended, and the whole URL is
        ' path-encoded before sending.
        jsonResult = SendJson(System.Web.HttpUtility.UrlPathEncode(System.Configuration.ConfigurationSettings.AppSettings("API_Auth_Url") & "?pluginId=sap"), "", "GET")

        Dim apiResult As APILoginResponseStatus
        apiResult = JsonConvert.DeserializeObject(jsonResult, GetType(APILoginResponseStatus))
        ' Codes 4, 2 and 3 each set their own message. Code 1 matches no case and falls through to
        ' the saving steps. Any other code, such as 5, hits the Is <> Authorized branch.
        Select Case apiResult.ResponseStatus.Code
            Case APIResponseCode.NotExists
                strResult = "User name or password are incorrect." & vbNewLine & _
                    "Please try again."
                WriteWizardLog(strResult)
                Return
            Case APIResponseCode.Disabled
                strResult = "Account Expired." & vbNewLine & _
                    "Please contact BELLATRO."
                WriteWizardLog(strResult)
                Return
            Case APIResponseCode.NoLicense
                strResult = "This account does not have Plugin License." & vbNewLine & _
                    "Please contact BELLATRO."
                WriteWizardLog(strResult)
                Return
            Case Is <> APIResponseCode.Authorized
                strResult = "Got an error from web API. " & _
                                  "Error Code: " & apiResult.ResponseStatus.Code & _
                                  " Error Message: " & apiResult.ResponseStatus.Message
                WriteWizardLog(strResult)
                Return
        End Select

        'save Settings
        SaveSettings("apiuser", strUser, AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml", "")
        SaveSettings("apipass", strPass, AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml", "")

        SaveSettings("api_token", apiResult.ApiToken, AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml", "")
        SaveSettings("use_api_token", "1", AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml", "")

        ' The token is also written to the settings file whose path is configured as
        ' ImageUpload_Settings.
        SaveSettings("api_token", apiResult.ApiToken, System.Configuration.ConfigurationSettings.AppSettings("ImageUpload_Settings").Trim(), "")
        SaveSettings("use_api_token", "1", System.Configuration.ConfigurationSettings.AppSettings("ImageUpload_Settings").Trim(), "")

        ' ClientToken is used in the next request's query string.
        ClientToken = apiResult.ApiToken
        WriteWizardLog(strResult)

        WriteWizardLog("getting client id")

        jsonResult = SendJson(System.Web.HttpUtility.UrlPathEncode(System.Configuration.ConfigurationSettings.AppSettings("account_api_url") & "?token=" & ClientToken), "", "GET")

        WriteWizardLog(jsonResult)

        Dim apiResult2 As IntegrationClient
        apiResult2 = JsonConvert.DeserializeObject(jsonResult, GetType(IntegrationClient))
        ' Exist = False ends the login with a message in strResult; no client id is created.
        If apiResult2.Exist = False Then
            strResult = "This account is not a Sap Plugin trial account." & vbNewLine & _
            "Please start the trial as Zendanor For QuickBooks trial from Zendanor.example."
            WriteErrorLog("error from integration server: " & apiResult2.ErrorMessage)

            Exit Sub
        End If


        ' Each successful login generates a new GUID as client id, replacing the one in the
        ' listener settings file.
        Dim clientID As String = Guid.NewGuid.ToString
        SaveSettings("clientid", clientID, System.Configuration.ConfigurationSettings.AppSettings("OnlineListener_Folder").Trim() & "OnlineListenerSettings.xml", "")


        Dim fieldsToChange As New Dictionary(Of String, String)
        fieldsToChange.Add("signalr_client_id", clientID)

        WriteWizardLog("saving online listener id " & clientID)

        Dim res As PostResult = SaveSettingsToCloud(fieldsToChange)
        WriteWizardLog(res.Success & " " & res.Message)
        ' strResult stays empty on success, so the wizard advances only when the cloud save
        ' succeeds.
        If res.Success Then
            WriteWizardLog("finished saving online listener id " & clientID)
            RestartService("ZendanorOnlineListener", 10000)
        Else
            strResult = "Could not save setttings to server. reason: " & res.Message
        End If


    End Sub

    Private Sub lnkForgot_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkForgot.LinkClicked
        ' Opens the configured link through the shell, which usually means the default browser.
        System.Diagnostics.Process.Start(System.Configuration.ConfigurationSettings.AppSettings("ForgotPass_Link"))

    End Sub

    Private Sub lnkNewTrial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkNewTrial.LinkClicked
        Dim frm As frmNewAccount = New frmNewAccount
        ' Shown modally, so this page waits until the new-account dialog closes.
        frm.ShowDialog()

    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Sent on a worker thread so the network call does not block the form.
        SendNotification("User Started the Wizard at : " & Now.ToString & " user: " & strUser, GPCommon.Loggly.LogLevelType.Informational, "wizard start")

    End Sub
End Class
