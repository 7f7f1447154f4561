' Lets the user pick an SAP company and enter its credentials, checks that they connect, and
' stores the resulting settings before moving to the next wizard form. Opening the company list
' reads every company from SBO-COMMON through frmMain_2.builder. Picking a company looks up its
' database, default language and license server, and copies the version-matching
' Interop.TorneVoCOM.dll into place. Next copies the typed user and password into fields and
' starts BackgroundWorker1, which builds a TorneVoCOM.Company from those fields and the builder,
' connects, then saves the connection string locally and the settings to the cloud. strResult
' carries the outcome between the lookup, Next, the worker and RunWorkerCompleted.
Imports TorneVoCOM
Public Class frmMain_2_1
    ''' <summary>
    ''' An empty string means success. Anything else is shown to the user by RunWorkerCompleted, or
    ''' by Next when the chosen company's lookup failed.
    ''' </summary>
    Public strResult As String
    ''' <summary>
    ''' Rows from the last company-list read; the selected name is matched against its cmpName
    ''' column, and when names repeat the first matching row is used.
    ''' </summary>
    Private tblComp As DataTable
    ''' <summary>
    ''' Set by SelectedIndexChanged and read by the worker through GetSapCompanyObject; the fields
    ''' below are filled the same way, except the SAP user and password, which Next copies from the
    ''' text boxes.
    ''' </summary>
    Private strCompanyDB As String = ""
    ''' <summary>
    ''' Can be replaced by the LicenseServer app setting in GetSapCompanyObject, and by the
    ''' 40000-to-30000 text swap in DoWork.
    ''' </summary>
    Private strLicenseSRV As String = ""
    Private strCompLang As String = ""
    Private strServer As String = ""
    Private strSAPUser As String = ""
    Private strSAPPass As String = ""
    ''' <summary>
    ''' Holds only the first character of versStr, which names the sap_dlls subfolder the interop
    ''' DLL is copied from.
    ''' </summary>
    Private strSAPVersion As String = ""

    Private Sub frmMain_2_1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' isExitConfirmed is set by FormClosing or Cancel after the user agrees; only then does
        ' closing this form end the whole application.
        If isExitConfirmed = True Then
            Application.Exit()
        End If
    End Sub
    Private Sub frmMain_2_1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ConfirmMessage() = True Then
            isExitConfirmed = True
        Else
            e.Cancel = True
        End If
    End Sub
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If cmboSapComp.SelectedItem Is Nothing OrElse cmboSapComp.SelectedItem.ToString = "" Then
            ShowMessage("Please select company.")
        ElseIf strResult <> "" Then
            ' The company's lookup failed (SelectedIndexChanged): its values are stale, so the step stays.
            ShowMessage(strResult)
        ElseIf txtSapPass.Text = "" Or txtSapUser.Text = "" Then
            ShowMessage("Please type in SAP company user and password.")
        Else
            picProgress.Visible = True
            ' The worker reads these fields rather than the text boxes, because it runs off the UI
            ' thread.
            strSAPUser = txtSapUser.Text
            strSAPPass = txtSapPass.Text
            ' RunWorkerAsync throws if the worker is still busy. Disabling Next blocks a second
            ' start, and disabling the company list keeps the worker's company, until
            ' RunWorkerCompleted re-enables them.
            btnNext.Enabled = False
            cmboSapComp.Enabled = False
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Hidden rather than closed, so the selection and typed values survive going back; closing
        ' would also raise the exit confirmation.
        Me.Visible = False
        frmMain_2.Show()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If ConfirmMessage() = True Then
            isExitConfirmed = True
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread: connects, retries once on code -10, and saves settings only after a
    ''' successful connect; every outcome ends up in strResult.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, _
                                                  ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Stays unassigned if GetSapCompanyObject throws, which is why Disconnect in the Finally
        ' has its own Try.
        Dim sboComp As TorneVoCOM.Company
        Try
            Dim settingsDict As Generic.Dictionary(Of String, String)
            Dim cloudRes As PostResult

            'connect to sap and make sure connection is closed at the end.
            Try

                sboComp = GetSapCompanyObject()
                WriteWizardLog("connecting to sap...")
                WriteWizardLog("license server is : " & sboComp.LicenseServer)
                ' Zero means connected; any other code is reported together with the library's
                ' last error description.
                Dim connRes As Integer = sboComp.Connect()
                If connRes = 0 Then
                    strResult = ""
                ElseIf connRes = -10 Then
                    ' Retries with the text 40000 swapped for 30000, so "host:40000" becomes
                    ' "host:30000"; the Company is rebuilt because it holds the license server it
                    ' was built with.
                    strLicenseSRV = strLicenseSRV.Replace("40000", "30000")
                    sboComp = GetSapCompanyObject()
                    WriteWizardLog("license server is : " & sboComp.LicenseServer)
                    ' Controls must be changed on the UI thread, so the summary box is updated
                    ' through Invoke, with the same swap keeping its shown license server in step
                    ' with the retry.
                    txtCompDB.Invoke(Sub() txtCompDB.Text = txtCompDB.Text.Replace("40000", "30000"))
                    connRes = sboComp.Connect()
                    If connRes = 0 Then
                        strResult = ""
                    Else
                        strResult = "Problem with connection to SAP. error code=" & connRes.ToString & vbNewLine & sboComp.GetLastErrorDescription
                    End If
                Else
                    strResult = "Problem with connection to SAP. error code=" & connRes.ToString & vbNewLine & sboComp.GetLastErrorDescription
                End If
            Catch ex As Exception
                strResult = ex.ToString
                WriteWizardLog("erorr while connecting to sap. details:  " & ex.ToString)
            Finally
                ' Disconnect errors are swallowed so they never replace the connect result already
                ' stored in strResult.
                Try
                    WriteWizardLog("disconnecting from sap...")
                    sboComp.Disconnect()
                Catch ex As Exception

                End Try
                GC.Collect()
            End Try
            ' A failed connect saves nothing, so the last good settings stay.
            If strResult <> "" Then Exit Sub

            'update connection string of the DB to be the new selected one
            frmMain_2.builder.InitialCatalog = strCompanyDB
            ' InitialCatalog was just switched from SBO-COMMON to the chosen company's database,
            ' so the string saved to GeneralSettings.xml targets that database; this save comes
            ' before the cloud save and stays even if the cloud save fails.
            SaveSettings("connection", frmMain_2.builder.ConnectionString, AppDomain.CurrentDomain.BaseDirectory & "GeneralSettings.xml", "")

            'save settings to cloud
            settingsDict = New Generic.Dictionary(Of String, String)
            ' The user and password sent here are the ones the connect above just accepted.
            settingsDict.Add("sql_connection", frmMain_2.builder.ConnectionString)
            settingsDict.Add("companyuser", strSAPUser)
            settingsDict.Add("companypass", strSAPPass)
            settingsDict.Add("companydb", strCompanyDB)
            settingsDict.Add("companylang", strCompLang)
            settingsDict.Add("licenseserver", strLicenseSRV)
            cloudRes = SaveSettingsToCloud(settingsDict)
            ' A non-empty strResult makes RunWorkerCompleted show this message and keep the wizard
            ' on this step.
            If cloudRes.Success = False Then
                strResult = "Could not save setttings to server. reason: " & cloudRes.Message
            End If

        Catch ex As Exception
            ' Catches failures of the local or cloud save; the text is both logged and shown to
            ' the user.
            strResult = ex.ToString
            WriteErrorLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new, unconnected Company from the builder's SQL details and this form's fields, so
    ''' the fields must be set before each call.
    ''' </summary>
    Private Function GetSapCompanyObject() As TorneVoCOM.Company
        Dim result = New TorneVoCOM.Company
        ' Maps the SQL version text from frmMain_2 to a server type, so "2012" gives
        ' dst_MSSQL2012; any other text leaves DbServerType unset by this method.
        If frmMain_2.strServerType = "2000" Then
            result.DbServerType = BoDataServerTypes.dst_MSSQL
        ElseIf frmMain_2.strServerType = "2005" Then
            result.DbServerType = BoDataServerTypes.dst_MSSQL2005
        ElseIf frmMain_2.strServerType = "2008" Then
            result.DbServerType = BoDataServerTypes.dst_MSSQL2008
        ElseIf frmMain_2.strServerType = "2012" Then
            result.DbServerType = BoDataServerTypes.dst_MSSQL2012
        ElseIf frmMain_2.strServerType = "2014" Then
            result.DbServerType = BoDataServerTypes.dst_MSSQL2014
        ElseIf frmMain_2.strServerType = "2016" Then
            result.DbServerType = BoDataServerTypes.dst_MSSQL2016
        End If
        ' A non-empty LicenseServer app setting takes precedence over the value read from SLIC and
        ' is also stored back into strLicenseSRV.
        If System.Configuration.ConfigurationSettings.AppSettings("LicenseServer") <> "" Then
            strLicenseSRV = System.Configuration.ConfigurationSettings.AppSettings("LicenseServer")
        End If
        result.LicenseServer = strLicenseSRV
        result.Server = frmMain_2.builder.DataSource
        result.DbUserName = frmMain_2.builder.UserID
        result.DbPassword = frmMain_2.builder.Password
        result.UseTrusted = frmMain_2.builder.IntegratedSecurity
        result.CompanyDB = strCompanyDB
        result.UserName = strSAPUser
        result.Password = strSAPPass
        result.language = strCompLang
        Return result
    End Function
    ''' <summary>
    ''' Runs on the UI thread after DoWork returns, so it can touch controls directly.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If strResult = "" Then
            picProgress.Visible = False
            frmMain_3.Show()
            Me.Visible = False
        Else
            picProgress.Visible = False
            ShowMessage(strResult)
            ' Shown once: the next click connects again.
            strResult = ""
        End If
        ' Next and the company list are re-enabled whether the step succeeded or failed.
        btnNext.Enabled = True
        cmboSapComp.Enabled = True
    End Sub
    Private Sub frmMain_2_1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WriteWizardLog("started 3rd form")
    End Sub

    ''' <summary>
    ''' Runs each time the list opens, so any later edit to frmMain_2's server or login fields is
    ''' picked up before the list is re-read.
    ''' </summary>
    Private Sub cmboSapComp_DropDown(sender As Object, e As System.EventArgs) Handles cmboSapComp.DropDown
        Try
            WriteWizardLog("getting all companies")
            frmMain_2.builder.DataSource = frmMain_2.txtServer.Text.Trim
            ' SelectedItem.ToString throws if no authentication mode is chosen; the Catch reports
            ' that error.
            If frmMain_2.cmboSqlAuth.SelectedItem.ToString = "SQL Server Authentication" Then
                frmMain_2.builder.IntegratedSecurity = False
                frmMain_2.builder.UserID = frmMain_2.txtSqlUser.Text.Trim
                frmMain_2.builder.Password = frmMain_2.txtSqlPass.Text.Trim
            Else
                frmMain_2.builder.IntegratedSecurity = True
            End If
            ' The SRGC, SLSD and SLIC queries all read SBO-COMMON; DoWork later replaces this
            ' catalog with the chosen company's database.
            frmMain_2.builder.InitialCatalog = "SBO-COMMON"
            tblComp = GetDataTable("SELECT dbName,cmpName,versStr,LOC FROM [SBO-COMMON].[dbo].[SRGC]", frmMain_2.builder.ConnectionString)
            FillCombo(cmboSapComp, tblComp, "cmpName")
            WriteWizardLog("finished getting all companies")
        Catch ex As Exception
            ' Shown at once; SelectedIndexChanged clears strResult on the next pick, so this text
            ' does not block Next after a successful selection.
            strResult = ex.ToString
            WriteWizardLog(strResult)
            ShowMessage(strResult)
        End Try
    End Sub
    Private Sub cmboSapComp_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmboSapComp.SelectedIndexChanged
        Try
            ' Cleared first so that a failure from an earlier pick or list read does not block
            ' Next once this lookup succeeds.
            strResult = ""
            If Not tblComp Is Nothing Then
                If tblComp.Rows.Count > 0 Then
                    ' Single quotes are doubled so a name like Ann's Shop stays inside the filter
                    ' literal as Ann''s Shop.
                    Dim drComp() As DataRow = tblComp.Select("cmpName='" & cmboSapComp.SelectedItem.ToString.Replace("'", "''") & "'")
                    ' drComp(0) throws when no row matches, and Rows(0) below throws when SLSD or
                    ' SLIC returns no rows; each case ends in the Catch with strResult set.
                    Dim tblComLang As DataTable = GetDataTable("SELECT defLang,Name FROM [SBO-COMMON].[dbo].[SLSD] WHERE Name='" & drComp(0)("LOC").ToString.Replace("'", "''") & "'", frmMain_2.builder.ConnectionString)
                    Dim tblLicSR As DataTable = GetDataTable("SELECT LSRV FROM [SBO-COMMON].[dbo].[SLIC]", frmMain_2.builder.ConnectionString)

                    strCompanyDB = drComp(0)("dbName").ToString
                    ' Only the first SLIC row's license server is used.
                    strLicenseSRV = tblLicSR.Rows(0)("LSRV").ToString
                    strCompLang = tblComLang.Rows(0)("defLang").ToString
                    txtCompDB.Text = drComp(0)("dbName").ToString & ". Version: " & drComp(0)("versStr").ToString & ". Lang: " & tblComLang.Rows(0)("defLang").ToString & "," & tblComLang.Rows(0)("Name").ToString & ". License SRV: " & tblLicSR.Rows(0)("LSRV").ToString & ". SQL Ver: " & frmMain_2.strServerType
                    strSAPVersion = drComp(0)("versStr").ToString
                    ' Substring throws on an empty versStr; a versStr starting with 9 selects the
                    ' sap_dlls\9 folder.
                    strSAPVersion = strSAPVersion.Substring(0, 1)

                    'copy Interop.TorneVoCOM from \sap_dlls to executing folder
                    WriteDebugLog("copying file from : " & GetFilePath("\sap_dlls") & "\" & strSAPVersion & "\Interop.TorneVoCOM.dll")
                    ' Both copies overwrite existing files, so each pick replaces the DLL beside
                    ' the executable and the one in the parent folder of the path GetFilePath
                    ' returns for SAP_Import_Folder.
                    System.IO.File.Copy(GetFilePath("\sap_dlls") & "\" & strSAPVersion & "\Interop.TorneVoCOM.dll", AppDomain.CurrentDomain.BaseDirectory & "\Interop.TorneVoCOM.dll", True)

                    'copy the new Interop.TorneVoCOM to main sap folder
                    System.IO.File.Copy(GetFilePath("\sap_dlls") & "\" & strSAPVersion & "\Interop.TorneVoCOM.dll", System.IO.Path.GetDirectoryName(GetFilePath(System.Configuration.ConfigurationSettings.AppSettings("SAP_Import_Folder").Trim)) + "\Interop.TorneVoCOM.dll", True)

                End If
            End If
        Catch ex As Exception
            ' btnNext_Click shows this error and stays until a company is picked whose lookup succeeds.
            strResult = ex.ToString
        End Try
    End Sub
End Class
