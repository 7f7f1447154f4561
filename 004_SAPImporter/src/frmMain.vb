' Runs an importer as a hidden tray window. Loading the form starts a background worker that calls
' ProcessFiles. Meanwhile the UI thread copies the shared LogText buffer and processStatus into
' the text box and progress bar. When the worker finishes outside online mode, a closing notice is
' shown and Timer1 starts with the interval read at load. InitCompany builds the
' TorneVoCOM.Company connection and the order printer from named settings.
Imports System.Data.SqlClient
Imports TorneVoCOM
Imports log4net
Imports System.IO
Imports PrintOrders
Imports System.Xml.Serialization
Imports System.Exception

Imports GPCommon
Imports SQLCloudPlugin
Imports System.Reflection

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    Public WithEvents backProcess As New System.ComponentModel.BackgroundWorker

    Public processStatus As statusCodes = statusCodes.Begin
    Private strExt As String

    Private LogText As String = ""
    Private DebugLogText As String = ""
    Dim doc As Object
    Dim Company As TorneVoCOM.Company
    Private oPrint As PrintOrders.OrderPrinter
    Private sFailedReason As String
    Private RunFromOnline As Boolean = False
    Dim CurrentOnlineFile As String = ""
    Dim trnType As String
    Dim PepperiId As String
    Dim OnlineFullDataSet As DataSet
    Dim OnlineSettingsTbl As DataTable
    Dim directory As System.IO.DirectoryInfo
    Dim isDeadlockException As Boolean = False
    ''' <summary>
    ''' Matches the AssemblyResolve handler signature and answers only requests whose simple name is
    ''' TorneVoCOM. For any other name loadedAssembly stays Nothing, which tells the runtime this
    ''' handler did not resolve it.
    ''' </summary>
    Public Shared Function ResolveAssembly(ByVal sender As Object, ByVal args As ResolveEventArgs) As Assembly
        Dim loadedAssembly As Assembly
        ' AssemblyName drops version, culture and key token, so a request for "TorneVoCOM,
        ' Version=..., Culture=neutral" compares as "TorneVoCOM".
        Dim requestedName As String = New AssemblyName(args.Name).Name
        If requestedName = "TorneVoCOM" Then
            loadedAssembly = Assembly.LoadFile("TorneVoCOM.dll")
        Else
        End If
        Return loadedAssembly
    End Function
    Dim ResponseAccountID As String = ""
    Dim webhookObjectType As String = ""
    Dim Base64OriginalFileName As String

    Private components As System.ComponentModel.IContainer

    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        Me.Visible = True
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window by the user only hides it and cancels the close, so the app keeps
        ' running in the tray and can be reopened from the icon. A shutdown, a logoff or a close
        ' by the program goes through.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        WriteDebugLog("started..")
        ' Starts hidden. The tray icon click handler makes the window visible again.
        Me.Visible = False
        Text = Text & "   Version: " & My.Application.Info.Version.ToString()
        SaveWrntyIdFile("", "", "trn_wrntyidfile", "\trn_wrntyid.xml")
        NotifyIcon1.Icon = Icon
        Timer1.Enabled = False
        Try
            ' Falls back to 100 ms when the setting can't be converted or the Timer rejects the
            ' value (Interval must be at least 1), so the worker is still started.
            Timer1.Interval = GetSettings("timerinterval", 100)
        Catch ex As Exception
            Timer1.Interval = 100
        End Try
        ' Runs ProcessFiles off the UI thread. The progress and completion handlers then read
        ' LogText and processStatus from it.
        backProcess.RunWorkerAsync()
    End Sub

    Private Sub backProcess_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backProcess.DoWork
        Try
            ProcessFiles()
        Catch ex As Exception
            ' An exception escaping ProcessFiles is logged here instead of reaching e.Error, so
            ' RunWorkerCompleted still takes its normal finishing path.
            WriteErrorLog(ex.ToString())
        End Try
    End Sub

    Private Sub backProcess_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backProcess.ProgressChanged
        Try
            RichTextBox1.Text = LogText
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
            ' Negative status codes are skipped. Any other value outside the bar's range throws
            ' and is swallowed by the empty Catch, as are other UI errors here.
            If processStatus > -1 Then ProgressBar1.Value = processStatus
        Catch ex As Exception
        End Try
    End Sub

    Private Sub backProcess_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backProcess.RunWorkerCompleted
        ' In online mode no closing notice is shown and the timer is not started.
        If Not RunFromOnline Then
            Try
                RichTextBox1.Text = LogText
                RichTextBox1.SelectionStart = RichTextBox1.TextLength
                RichTextBox1.AppendText(vbCrLf & "============================================================" & vbCrLf)
                ' The interval is in milliseconds, so the default of 100 shows as "0.1 seconds".
                RichTextBox1.AppendText("finished processing...closing app within " & (Timer1.Interval / 1000).ToString() & " seconds....." & vbCrLf)
                Timer1.Enabled = True
            Catch ex As Exception
                ' The timer is also enabled in the Catch, so a failure while writing the notice
                ' still starts it.
                Timer1.Enabled = True
            End Try
        End If
    End Sub

    Private Sub InitCompany()
        ' GetFilePath turns the folder setting into the directory the order printer is pointed at.
        directory = New System.IO.DirectoryInfo(GetFilePath(GetSettings("folder", "")))
        oPrint = New PrintOrders.OrderPrinter()
        oPrint.OrdersFolder = directory
        strExt = GetSettings("extension", "")
        Company = New TorneVoCOM.Company
        ' Each version string maps to one DbServerType, and only "hana" is matched
        ' case-insensitively. An unlisted or empty value leaves DbServerType unset here.
        If GetSettings("servertype", "") = "2000" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_MSSQL
        ElseIf GetSettings("servertype", "") = "2005" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_MSSQL2005
        ElseIf GetSettings("servertype", "") = "2008" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_MSSQL2008
        ElseIf GetSettings("servertype", "") = "2012" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_MSSQL2012
        ElseIf GetSettings("servertype", "") = "2014" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_MSSQL2014
        ElseIf GetSettings("servertype", "") = "2016" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_MSSQL2016
        ElseIf GetSettings("servertype", "").ToString().ToLower() = "hana" Then
            Company.DbServerType = TorneVoCOM.BoDataServerTypes.dst_HANADB
        End If
        Company.LicenseServer = GetSettings("licenseserver", "")
        Company.Server = GetSettings("server", "")
        Company.DbUserName = GetSettings("dbuser", "")
        Company.DbPassword = GetSettings("dbpass", "")
        ' Only the exact lower-case string "true" enables trusted login; "True" or "1" give False.
        Company.UseTrusted = IIf(GetSettings("wintrusted", "") = "true", True, False)
        Company.CompanyDB = GetSettings("companydb", "")
        Company.UserName = GetSettings("companyuser", "")
        Company.Password = GetSettings("companypass", "")
        ' The language is set only when the setting is non-empty. A non-numeric value makes CInt
        ' throw out of InitCompany.
        If GetSettings("companylang", "") <> "" Then Company.language = CInt(GetSettings("companylang", ""))
    End Sub
End Class
