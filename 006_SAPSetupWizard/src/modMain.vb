Imports System.Configuration
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports Newtonsoft.Json

''' <summary>
''' What every step of the wizard calls: the user's answers, the logs beside the program, the
''' key/value settings files and the web API.
''' </summary>
Public Module modMain
    Public isExitConfirmed As Boolean = False
    Public strUser As String = ""
    Public strPass As String = ""
    Public ClientToken As String = ""
    ''' <summary>The settings that the steps collect for the cloud; a later value for a key replaces the earlier.</summary>
    Public SharedSettingsDictionary As New Dictionary(Of String, String)
    Private ReadOnly logLock As New Object

    ''' <summary>The step log that SendWizardLog uploads.</summary>
    Public Sub WriteWizardLog(ByVal text As String)
        WriteLog("WizardLog.txt", text)
    End Sub

    Public Sub WriteDebugLog(ByVal text As String)
        WriteLog("DebugLog.txt", text)
    End Sub

    Public Sub WriteErrorLog(ByVal text As String)
        WriteLog("ErrorLog.txt", text)
    End Sub

    ' The worker threads of the steps write too, so one writer at a time.
    Private Sub WriteLog(ByVal fileName As String, ByVal text As String)
        SyncLock logLock
            IO.File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory & fileName, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & text & vbNewLine)
        End SyncLock
    End Sub

    Public Sub ShowMessage(ByVal text As String)
        MessageBox.Show(text, "Setup Wizard")
    End Sub

    ''' <summary>Asks whether to exit the wizard. Once the exit is confirmed every open form closes, so it does not ask again.</summary>
    Public Function ConfirmMessage() As Boolean
        If isExitConfirmed Then Return True
        Return MessageBox.Show("Are you sure you want to exit the setup wizard?", "Setup Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    Public Sub OnApplicationExit(ByVal sender As Object, ByVal e As EventArgs)
        WriteWizardLog("exiting")
    End Sub

    ''' <summary>A key's value in a key/value settings file ("" when the file or the key is missing).</summary>
    Public Function GetSettings(ByVal sKey As String, ByVal strPath As String) As String
        strPath = GetFilePath(strPath)
        If Not IO.File.Exists(strPath) Then Return ""
        Dim ds As New DataSet
        ds.ReadXml(strPath)
        Dim dv As New DataView(ds.Tables(0), "", "key", DataViewRowState.CurrentRows)
        Dim iRow As Integer = dv.Find(sKey)
        If iRow = -1 OrElse IsDBNull(dv(iRow)("value")) Then Return ""
        Return dv(iRow)("value").ToString.Replace(vbNewLine, "").Trim
    End Function

    ''' <summary>Sets a key in a key/value settings file, in the table named sTable ("" is the first), making the file when it is missing.</summary>
    Public Sub SaveSettings(ByVal sKey As String, ByVal sValue As String, ByVal strPath As String, ByVal sTable As String)
        strPath = GetFilePath(strPath)
        Dim ds As New DataSet(IO.Path.GetFileNameWithoutExtension(strPath))
        If IO.File.Exists(strPath) Then
            ds.ReadXml(strPath)
        Else
            ds.Tables.Add(If(sTable = "", "row", sTable)).Columns.AddRange({New DataColumn("key"), New DataColumn("value")})
        End If
        Dim dt As DataTable = If(sTable = "", ds.Tables(0), ds.Tables(sTable))
        Dim dv As New DataView(dt, "", "key", DataViewRowState.CurrentRows)
        Dim iRow As Integer = dv.Find(sKey)
        If iRow > -1 Then
            dv(iRow)("value") = sValue
        Else
            dt.Rows.Add(sKey, sValue)
        End If
        ds.AcceptChanges()
        ds.WriteXml(strPath, XmlWriteMode.WriteSchema)
    End Sub

    Public Function EmailAddressChecker(ByVal email As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(email, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    ''' <summary>
    ''' A leading backslash means relative to the application folder, so "\a.xml" becomes
    ''' BaseDirectory + "a.xml". Each leading dot drops one folder from the application folder.
    ''' Any other path comes back unchanged.
    ''' </summary>
    Public Function GetFilePath(ByVal strPath As String) As String
        If strPath.IndexOf("\") = 0 Then Return AppDomain.CurrentDomain.BaseDirectory + strPath.Substring(1)
        If strPath.IndexOf(".") = 0 Then
            Dim root As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
            While strPath.IndexOf(".") = 0
                root = root.Substring(0, root.LastIndexOfAny({"\"c, "/"c}))
                strPath = strPath.Substring(1)
            End While
            Return root + strPath
        End If
        Return strPath
    End Function

    Public Function GetDataTable(ByVal sql As String, ByVal connectionString As String) As DataTable
        Dim table As New DataTable
        Using adapter As New SqlDataAdapter(sql, connectionString)
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>Fills a combo with one column's values, as plain strings.</summary>
    Public Sub FillCombo(ByVal combo As ComboBox, ByVal table As DataTable, ByVal column As String)
        combo.Items.Clear()
        For Each row As DataRow In table.Rows
            combo.Items.Add(row(column).ToString)
        Next
    End Sub

    Public Sub AddToSharedSettingsDictionary(ByVal key As String, ByVal value As String)
        SharedSettingsDictionary(key) = value
    End Sub

    ''' <summary>Stores the settings of the user's account on the server; a failure comes back in the result.</summary>
    Public Function SaveSettingsToCloud(ByVal settings As Dictionary(Of String, String)) As PostResult
        Try
            Dim reply As String = PostJson(ConfigurationSettings.AppSettings("SaveSettings_Url") & "?token=" & ClientToken, JsonConvert.SerializeObject(settings))
            Return JsonConvert.DeserializeObject(Of PostResult)(reply)
        Catch ex As Exception
            WriteErrorLog(ex.ToString)
            Return New PostResult With {.Success = False, .Message = ex.Message}
        End Try
    End Function

    ''' <summary>Uploads the step log.</summary>
    Public Sub SendWizardLog()
        Dim log As String = ""
        SyncLock logLock
            If IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "WizardLog.txt") Then log = IO.File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "WizardLog.txt")
        End SyncLock
        Dim body As New Dictionary(Of String, String) From {{"user", strUser}, {"log", log}}
        PostJson(ConfigurationSettings.AppSettings("WizardLog_Url") & "?token=" & ClientToken, JsonConvert.SerializeObject(body))
    End Sub

    Public Sub SendNotification(ByVal body As String, ByVal logLevel As GPCommon.Loggly.LogLevelType, ByVal action As String)
        GPCommon.Loggly.SendLog(ConfigurationSettings.AppSettings("loggly_url"), body, logLevel, action)
    End Sub

    ''' <summary>Restarts a Windows service; an error is logged, not thrown.</summary>
    Public Sub RestartService(ByVal serviceName As String, ByVal timeoutMilliseconds As Integer)
        Try
            Using service As New ServiceController(serviceName)
                Dim timeout As TimeSpan = TimeSpan.FromMilliseconds(timeoutMilliseconds)
                If service.Status <> ServiceControllerStatus.Stopped Then
                    service.Stop()
                    service.WaitForStatus(ServiceControllerStatus.Stopped, timeout)
                End If
                service.Start()
                service.WaitForStatus(ServiceControllerStatus.Running, timeout)
            End Using
        Catch ex As Exception
            WriteErrorLog("could not restart " & serviceName & ": " & ex.ToString)
        End Try
    End Sub

    Private Function PostJson(ByVal url As String, ByVal json As String) As String
        WriteDebugLog("posting to " & url)
        Using client As New Net.WebClient
            client.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            client.Encoding = Text.Encoding.UTF8
            Return client.UploadString(url, json)
        End Using
    End Function
End Module

''' <summary>The trial-account check's answer.</summary>
Public Class IntegrationClient
    Public Exist As Boolean
    Public ErrorMessage As String
End Class

''' <summary>The answer of a settings save on the server.</summary>
Public Class PostResult
    Public Success As Boolean
    Public Message As String
End Class
