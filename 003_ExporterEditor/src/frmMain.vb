' A Windows Forms editor holds a set of settings DataSets, most of them paired with an XML string
' field. LoadFile fills one of these DataSets from an XML file named after a settings type in the
' application's base directory. If that file is missing, LoadFile builds the DataSet from supplied
' XML text instead, adds a table for each other entry in cmboSettings, and saves the result.
Imports System.Web
Imports GenericParsing
Imports System.IO
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private dsSettings As DataSet
    Private dtSettings As DataTable
    Private dvSettings As DataView
    Private dtGeneral As DataTable
    Private dvGeneral As DataView
    ''' <summary>
    ''' Most DataSets start empty, so LoadFile's Tables.Count check sees them as not yet loaded;
    ''' dsSettings and dsSettingsGeneral start as Nothing.
    ''' </summary>
    Private dsChanger As DataSet = New DataSet
    Private dtChanger As DataTable
    Private dsJoin As DataSet = New DataSet
    Private dsExp As DataSet = New DataSet
    Private dsExpFirst As DataSet = New DataSet
    Private dsReplace As DataSet = New DataSet
    Private dsMainSettings As DataSet = New DataSet
    Private dsFormat As DataSet = New DataSet
    Private dsSQL As DataSet = New DataSet
    Private dsUnion As DataSet = New DataSet
    Private dsPivot As DataSet = New DataSet
    Public dsGeneral As DataSet = New DataSet
    Private dsSettingsGeneral As DataSet
    Private dsSplit As DataSet = New DataSet
    Private dsSqlParams As DataSet = New DataSet
    Dim sFile As String

    Private sXMLChanger As String
    Private sXMLJoin As String
    Private sXMLExp As String
    Private sXMLExplFirst As String
    Private sXMLReplace As String
    Private sXMLMainSettings As String
    Private sXMLFormat As String
    Private sXMLSQL As String
    Private sXMLUnion As String
    Private sXMLPivot As String
    Private sXMLSplit As String
    Private sXMLSqlParams As String
    Public dsFileSettings As DataSet = New DataSet
    Public colDataset As Hashtable = New Hashtable
    Dim parser As GenericParserAdapter = New GenericParserAdapter

    Private cmb As DataGridViewComboBoxColumn
    Private cmbApiFields As DataGridViewComboBoxColumn
    Dim dgCurrent As DataGridView
    Private curFileSettings As String

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tabSQLParameters As System.Windows.Forms.TabPage
    Friend WithEvents btnSaveParams As System.Windows.Forms.Button
    Friend WithEvents dgSqlParams As System.Windows.Forms.DataGridView
    Friend WithEvents btnMainApplyAll As System.Windows.Forms.Button
    Friend WithEvents btnSqlParamApplyAll As System.Windows.Forms.Button
    Friend WithEvents btnReplacApplyAll As System.Windows.Forms.Button
    Friend WithEvents btnFormatApplyAll As System.Windows.Forms.Button
    Friend WithEvents btnClients As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteSettings As System.Windows.Forms.Button
    Friend WithEvents btnChangeName As System.Windows.Forms.Button
    Friend WithEvents btnAddSettings As System.Windows.Forms.Button
    Friend WithEvents btnGeneral As System.Windows.Forms.Button
    Friend WithEvents btnReorder As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body stops the grid from showing its default error dialog
    ''' when a cell value fails to convert.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub
    ''' <summary>
    ''' The file path is BaseDirectory &amp; stype &amp; ".xml"; for example, stype "Format" gives
    ''' BaseDirectory &amp; "Format.xml".
    ''' </summary>
    Sub LoadFile(ByVal stype As String, ByVal tempds As DataSet, ByVal s As String)
        If File.Exists(AppDomain.CurrentDomain.BaseDirectory & stype & ".xml") Then
            ' The file is read only while tempds has no tables, so calling this again does not
            ' merge a second copy into an already loaded DataSet.
            If tempds.Tables.Count = 0 Then tempds.ReadXml(AppDomain.CurrentDomain.BaseDirectory & stype & ".xml")
        Else
            ' Without a file, s is parsed as XML text and used as the starting structure.
            tempds.ReadXml(New IO.StringReader(s))
            ' For MainSettings, the rows from s are discarded and the keys are rebuilt by
            ' AddMainSettingsKeys.
            If tempds.DataSetName = "MainSettings" Then
                tempds.Tables(0).Clear()
                AddMainSettingsKeys(tempds.Tables(0), Nothing)
            End If
            ' The selected entry is skipped. cmboSettings.SelectedItem must not be Nothing here,
            ' or ToString throws.
            For Each item As String In cmboSettings.Items
                If item <> cmboSettings.SelectedItem.ToString Then
                    AddNewTableToDs(tempds, item, stype)
                End If
            Next

            ' Saving happens only on this branch; a DataSet read from an existing file is not
            ' written back here.
            SaveDataSet(tempds, stype, False)
        End If
    End Sub
End Class
