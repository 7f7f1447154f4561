Imports ExporterEditor

''' <summary>Makes profiles through the program's own wizard and reads back the files it writes.</summary>
Public Module Profiles
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Answers the wizard's steps: source is SQL, ODBC, Excel, Delimited or Fixed; enter presses Enter in the ID box instead of clicking Next.</summary>
    Public Function Wizard(ByVal id As String, ByVal objectType As String, ByVal source As String, Optional ByVal cancel As Boolean = False, Optional ByVal enter As Boolean = False) As Action(Of Form)
        Return Sub(f)
                   If TypeOf f Is frmSource Then
                       Dim src = CType(f, frmSource)
                       src.txtSettingsID.Text = id
                       src.cmbObject.SelectedItem = objectType
                       CType(src.GroupBox1.Controls("Radio" & source), RadioButton).Checked = True
                       src.txtSourceFile.Text = id & ".txt"
                       If enter Then src.txtSettingsID.PreProcessMessage(System.Windows.Forms.Message.Create(src.txtSettingsID.Handle, &H100, New IntPtr(System.Windows.Forms.Keys.Enter), IntPtr.Zero)) Else src.btnNext.PerformClick()
                   ElseIf TypeOf f Is frmSourceFixed Then
                       CType(f, frmSourceFixed).txtColIndex.Text = "8,12"
                       If cancel Then CType(f, frmSourceFixed).btnCancel.PerformClick() Else CType(f, frmSourceFixed).btnNext.PerformClick()
                   ElseIf TypeOf f Is frmSourceText Then
                       CType(f, frmSourceText).btnNext.PerformClick()
                   ElseIf TypeOf f Is frmSourceFinish Then
                       CType(f, frmSourceFinish).btnDone.PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>Starts the program in an empty folder and makes its first profile.</summary>
    Public Function FirstRun(ByVal id As String, ByVal objectType As String, ByVal source As String) As frmMain
        ClearBaseDirectory()
        Dim main As frmMain = Global.ExporterEditor.My.MyProject.Forms.frmMain
        Assert.True(Until(AddressOf main.Show, Function() main.Visible, Wizard(id, objectType, source)))
        Return main
    End Function

    ''' <summary>The profile's table in one of the program's XML files.</summary>
    Public Function Table(ByVal file As String, ByVal profile As String) As DataTable
        Dim ds As New DataSet()
        ds.ReadXml(Dir & file & ".xml")
        Return ds.Tables(profile)
    End Function

    ''' <summary>A key/value table (MainSettings, GeneralSettings) as a dictionary.</summary>
    Public Function Keys(ByVal file As String, ByVal profile As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        For Each row As DataRow In Table(file, profile).Rows
            values(row("key").ToString()) = row("value").ToString()
        Next
        Return values
    End Function

    ''' <summary>Removes what an earlier test left: the files beside the program, its open forms and the wizard's result.</summary>
    Public Sub ClearBaseDirectory()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        ExporterEditor.modMain.isCreateNewSettings = False
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.xml")
            File.Delete(f)
        Next
    End Sub
End Module
