' Holds the settings, logging and outbound helpers of the main form, which hides itself once shown
' and exits the process when its timer fires. Settings come from a key/value table, read from
' MainSettings.xml beside the executable or from OnlineSettingsTbl when RunFromOnline is set. Each
' info or error log line is appended to LogText and DebugLogText and, when a background worker
' exists, triggers a progress report with the shared processStatus value. SendXML and
' SendNotification read their timeout and endpoint through GetSettings, and UpdatePrices writes
' prices from a table into item records through the Company object.
Imports TorneVoCOM
Imports System
Imports System.Text
Imports System.Xml
Imports PepperiConnectors
Imports System.Threading

Imports System.Net
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stages of a run are expressed from 0 to 100; ErrorStop (-1) falls outside that range.
    ''' </summary>
    Public Enum statusCodes
        Begin = 0
        ConnectingToSap = 30
        ProcessingFiles = 70
        Finish = 100
        ErrorStop = -1
    End Enum

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Visible = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The tray icon is hidden and disposed before End so it does not linger in the
        ' notification area after the process stops.
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
        End
    End Sub

    ''' <summary>
    ''' For each row, this loads the item keyed by ItemExternalID, finds its first price-list line
    ''' numbered 0, sets the price and currency, and saves the item. Rows whose item is not found,
    ''' or that have no list 0, are skipped. A failed Update throws with Company's last error code
    ''' and description, so the remaining rows are not processed.
    ''' </summary>
    Public Sub UpdatePrices(table As Data.DataTable)
        Dim currency = "currency code"
        Dim pricelist As Integer = 0
        Dim key As String
        Dim price As Double
        For Each row In table.Rows
            key = row("ItemExternalID").ToString
            ' The cell is converted implicitly to Double, so a null or non-numeric Price throws
            ' here.
            price = row("Price")
            Dim ItemMaster As TorneVoCOM.Items = Nothing
            ItemMaster = Company.GetBusinessObject(TorneVoCOM.BoObjectTypes.oItems)
            Dim RetCode As Integer = 0
            If ItemMaster.GetByKey(key) Then
                Dim found As Boolean = False
                For i As Integer = 0 To ItemMaster.PriceList.Count - 1
                    ItemMaster.PriceList.SetCurrentLine(i)
                    If ItemMaster.PriceList.PriceList = pricelist Then
                        ItemMaster.PriceList.Price = price
                        ItemMaster.PriceList.Currency = currency
                        found = True
                        Exit For
                    End If
                Next
                If found Then
                    RetCode = ItemMaster.Update()
                    If RetCode <> 0 Then
                        Throw New Exception(String.Format("(error while updating pricelist){0}-{1}", Company.GetLastErrorCode, Company.GetLastErrorDescription))
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the cleaned source mapped to target, or an empty string when no row matches.
    ''' </summary>
    Private Function GetSource(dt As Data.DataTable, target As String) As String
        Dim source = ""
        Dim dv = New Data.DataView(dt, "", "target", DataViewRowState.CurrentRows)
        ' Find searches on the view's sort key, so the view of the mapping table is sorted by the
        ' column that holds target.
        Dim idx = dv.Find(target)
        If idx > -1 Then
            source = CType(dv(idx)("source").Replace(vbCrLf, "").Trim, String)
        End If
        Return source
    End Function

    ''' <summary>
    ''' loads a setting from the MainSettings.xml file or from the online settings table
    ''' </summary>
    Private Function GetSettings(sKey As String, Optional sValue As String = "") As String
        Dim retValue As String = ""
        Try
            Dim dv As DataView
            Dim dt As New Data.DataTable("settings")
            Dim ds As New DataSet
            Dim sFile = ""
            ' Locally, a missing settings file is first created as an empty key/value table with
            ' its schema, so ReadXml has something to load.
            If RunFromOnline = False Then
                sFile = System.AppDomain.CurrentDomain.BaseDirectory & "MainSettings.xml"
                If Not System.IO.File.Exists(sFile) Then
                    dt.Columns.Add("key")
                    dt.Columns.Add("value")
                    ds.Tables.Add(dt)
                    ds.WriteXml(sFile, System.Data.XmlWriteMode.WriteSchema)
                End If
                ds.ReadXml(sFile)
                dt = ds.Tables(0)
            Else
                dt = OnlineSettingsTbl
            End If
            ' The view is sorted by key because Find searches the sort column.
            dv = New Data.DataView(dt, "", "key", DataViewRowState.CurrentRows)

            Dim idx As Integer = dv.Find(sKey)
            If idx > -1 Then
                If Not IsDBNull(dv(idx)("value")) Then
                    retValue = CType(dv(idx)("value").Replace(vbCrLf, "").Trim, String)
                Else
                    retValue = ""
                End If
            Else
                ' An unknown key is stored locally with its default and saved to the file, so
                ' later calls find it. For example, GetSettings("api_timeout", "") adds an
                ' api_timeout row with an empty value. Online, the default is only returned and
                ' the table is left unchanged.
                If RunFromOnline = False Then
                    Dim myrow As DataRow = dt.NewRow
                    myrow("key") = sKey
                    myrow("value") = sValue
                    retValue = sValue
                    dt.Rows.Add(myrow)
                    dt.AcceptChanges()
                    ds.WriteXml(sFile, System.Data.XmlWriteMode.WriteSchema)
                Else
                    If RunFromOnline = True Then
                        retValue = sValue
                    End If
                End If

            End If
        Catch ex As Exception
            ' Any failure, such as a malformed file or an unwritable folder, surfaces as this
            ' config error, with the original as the inner exception.
            Throw New Exception("MISSING CONFIG FILE OR ITS DEFECTED!!", ex)
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' write to log
    ''' </summary>
    Public Sub WriteInfoLog(ByVal strLog As String)
        Try
            If (backProcess IsNot Nothing) Then
                ' ReportProgress throws when WorkerReportsProgress is off, so the flag is set
                ' first. Any error in this method is swallowed, so logging never throws to the
                ' caller.
                backProcess.WorkerReportsProgress = True
                backProcess.ReportProgress(processStatus)
            End If

            LogText &= strLog & vbCrLf
            DebugLogText &= strLog & vbCrLf
            log.Info(strLog)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' write to log
    ''' </summary>
    Public Sub WriteDebugLog(ByVal strLog As String)
        ' Debug lines go only to DebugLogText, not LogText. There is no Try here, so a logger
        ' failure reaches the caller.
        log.Debug(strLog)
        DebugLogText &= strLog & vbCrLf
    End Sub

    ''' <summary>
    ''' write to log
    ''' </summary>
    Public Sub WriteErrorLog(ByVal strLog As String)
        Try
            ' Follows the same flow as WriteInfoLog, but logs at error level.
            If (backProcess IsNot Nothing) Then
                backProcess.WorkerReportsProgress = True
                backProcess.ReportProgress(processStatus)
            End If

            LogText &= strLog & vbCrLf
            DebugLogText &= strLog & vbCrLf
            log.Error(strLog)

        Catch ex As Exception
        End Try
    End Sub


    Public Sub SendNotification(ByVal body As String, ByVal logLevel As GPCommon.Loggly.LogLevelType, ByVal action As String)
        ' The endpoint is read on each call; locally, an absent loggly_url is added to the
        ' settings file with an empty value.
        GPCommon.Loggly.SendLog(GetSettings("loggly_url", ""), body, logLevel, action)
    End Sub


    Private Function SendXML(ByVal url As String, ByVal XMLContent As String, ByVal httpMethod As String) As String
        WriteDebugLog("entered SendXML")

        ' Create returns a WebRequest that is cast implicitly to HttpWebRequest, so url must be an
        ' http or https address.
        Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
        req.Method = httpMethod
        req.Accept = "application/xml"
        req.ContentType = "application/xml"

        Dim UTF8 As New System.Text.UTF8Encoding()
        Dim encodedBytes As Byte() = UTF8.GetBytes(XMLContent)
        req.ContentLength = encodedBytes.Length
        ' The timeout is in milliseconds. An empty api_timeout gives 180000 (three minutes);
        ' otherwise the setting's text is converted to Integer, so a non-numeric value throws.
        req.Timeout = IIf(GetSettings("api_timeout", "") = "", 180000, GetSettings("api_timeout", ""))

        ' Only POST writes the UTF-8 bytes as the request body.
        If httpMethod = "POST" Then
            'Send payload data in case of POST method
            Using requestStream As Stream = req.GetRequestStream()
                requestStream.Write(encodedBytes, 0, encodedBytes.Length)
            End Using
        End If

        ' GetResponse throws WebException on an HTTP error status. Otherwise, the whole response
        ' body is logged at debug level and returned as text.
        Using httpResponse As System.Net.HttpWebResponse = req.GetResponse()
            Dim MyStreamReader As New System.IO.StreamReader(httpResponse.GetResponseStream)
            Dim Returned As String = MyStreamReader.ReadToEnd()
            WriteDebugLog(Returned)
            MyStreamReader.Close()
            Return Returned
        End Using
    End Function

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "SupeRep SAP importer"
        Me.NotifyIcon1.Visible = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(7, 10)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(992, 261)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 278)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(992, 23)
        Me.ProgressBar1.TabIndex = 4
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1005, 304)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SAP Docs Generator"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)

    End Sub

End Class


''' <summary>
''' Plain record of one transaction's outcome, with public fields and no behavior; Result takes one
''' of the three ResultType values.
''' </summary>
Public Class TransactionResponse
    Public TargetObject As Object
    Public Result As ResultType
    Public Message As String
    Public TxnNumber As String
    Public PepperiID As String
    Public DebugMessage As String
    Public ExternalLink As String

    Public Enum ResultType
        OnlineResponse_Success = 1
        OnlineResponse_Failure = 2
        OnlineResponse_Warning = 3
    End Enum
End Class
