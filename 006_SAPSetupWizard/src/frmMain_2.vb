Imports System.Data.SqlClient

''' <summary>The SQL Server connection step, between the login and the company (frmMain_2_1).</summary>
Public Class frmMain_2
    ''' <summary>
    ''' An empty string means success. Anything else is shown to the user by RunWorkerCompleted.
    ''' </summary>
    Public strResult As String
    ' frmMain_2_1 reads these two on its worker thread, where a default form instance is a new,
    ' empty one, so they are Shared.
    Public Shared builder As New SqlConnectionStringBuilder
    ''' <summary>"2000" to "2016", from the version of the server.</summary>
    Public Shared strServerType As String = ""
    Public frmSapCon As New frmMain_2_1

    Private Sub frmMain_2_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If isExitConfirmed = True Then
            Application.Exit()
        End If
    End Sub
    Private Sub frmMain_2_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If ConfirmMessage() = True Then
            isExitConfirmed = True
        Else
            e.Cancel = True
        End If
    End Sub
    Private Sub frmMain_2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        WriteWizardLog("started 2nd form")
        cmboSqlAuth.SelectedIndex = 0
    End Sub
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        strResult = ""
        builder.DataSource = txtServer.Text.Trim
        If cmboSqlAuth.SelectedItem.ToString = "SQL Server Authentication" Then
            builder.IntegratedSecurity = False
            builder.UserID = txtSqlUser.Text.Trim
            builder.Password = txtSqlPass.Text.Trim
        Else
            builder.IntegratedSecurity = True
        End If
        picProgress.Visible = True
        btnNext.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Me.Visible = False
        frmMain_1.Show()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        If ConfirmMessage() = True Then
            isExitConfirmed = True
            Application.Exit()
        End If
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            WriteWizardLog("connecting to sql server " & builder.DataSource)
            Using connection As New SqlConnection(builder.ConnectionString)
                connection.Open()
                ' The major version: 8 is SQL Server 2000, 13 is 2016; a later server counts as 2016.
                Select Case CInt(connection.ServerVersion.Split("."c)(0))
                    Case Is <= 8 : strServerType = "2000"
                    Case 9 : strServerType = "2005"
                    Case 10 : strServerType = "2008"
                    Case 11 : strServerType = "2012"
                    Case 12 : strServerType = "2014"
                    Case Else : strServerType = "2016"
                End Select
            End Using
            WriteWizardLog("connected to sql server " & strServerType)

            'save settings to cloud
            Dim settingsDict As New Dictionary(Of String, String)
            settingsDict.Add("server", builder.DataSource)
            settingsDict.Add("dbuser", builder.UserID)
            settingsDict.Add("dbpass", builder.Password)
            settingsDict.Add("wintrusted", builder.IntegratedSecurity.ToString.ToLower)
            settingsDict.Add("servertype", strServerType)
            Dim cloudRes As PostResult = SaveSettingsToCloud(settingsDict)
            If cloudRes.Success = False Then
                strResult = "Could not save setttings to server. reason: " & cloudRes.Message
            End If
        Catch ex As Exception
            strResult = "Problem with connection to SQL Server." & vbNewLine & ex.Message
            WriteErrorLog(ex.ToString)
        End Try
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        picProgress.Visible = False
        btnNext.Enabled = True
        If strResult = "" Then
            Me.Visible = False
            frmSapCon.Show()
        Else
            ShowMessage(strResult)
        End If
    End Sub
End Class
