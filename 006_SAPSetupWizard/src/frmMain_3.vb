' Lets the user pick a transaction type and a status, turns the type into a numeric code, and
' stores both in the shared settings dictionary before moving on to frmMain_3_1. Back hides this
' form and reshows frmMain_2.frmSapCon. Closing the window and pressing Cancel both go through
' ConfirmMessage and set the shared isExitConfirmed flag, which FormClosed reads to end the whole
' application.
Imports Newtonsoft

Public Class frmMain_3

    Public strResult As String

    Private Sub frmMain_3_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' FormClosing runs first and sets the flag only after confirmation, so a confirmed close
        ' ends the application and not just this form.
        If isExitConfirmed Then
            Application.Exit()
        End If

    End Sub

    Private Sub frmMain_3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If ConfirmMessage() Then
            isExitConfirmed = True
        Else
            ' Declining the confirmation cancels the close, so the form stays open.
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Next is only enabled once a document type is chosen (Load picks Sales Order), so
    ''' cmboTranType.SelectedItem is set here.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        Dim doctype As String = ""
        Dim status As String = ""

        If cmboStatus.SelectedItem IsNot Nothing Then
            status = cmboStatus.SelectedItem.ToString()
        Else
            ' With no status selected, the value falls back to "Regular", the same default Load
            ' presets.
            status = "Regular"
        End If

        'set doc type:
        Select Case cmboTranType.SelectedItem.ToString.ToLower

            Case "sales order"
                doctype = "82"

            Case "return"
                doctype = "96"

            Case "quotation"
                doctype = "99"

            Case "invoice"
                doctype = "102"

            Case "delivery note"
                doctype = "105"

        End Select

        AddToSharedSettingsDictionary("force_trn_type", doctype)
        AddToSharedSettingsDictionary("trn_status", status)

        ' Hiding instead of closing skips FormClosing and its prompt, and lets Back reshow this
        ' form later.
        Me.Visible = False
        WriteWizardLog("selected: " & cmboTranType.SelectedItem.ToString.ToLower & " " & doctype & " status: " & status)

        frmMain_3_1.Show()

    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click

        Me.Visible = False
        frmMain_2.frmSapCon.Show()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        If ConfirmMessage() Then
            isExitConfirmed = True
            Application.Exit()
        End If

    End Sub

    Private Sub frmMain_3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WriteWizardLog("4th form loaded")

        Dim tran_type As String = ""
        Dim trn_status As String = ""

        ' Both locals start as "", so these checks always apply and Load always presets "Sales
        ' Order" and "Regular".
        If tran_type = "" Then
            tran_type = "Sales Order"
        End If

        If trn_status = "" Then
            trn_status = "Regular"
        End If

        Try

            cmboTranType.Text = tran_type
            cmboTranType.Select()
            cmboStatus.Text = trn_status

        Catch ex As Exception
            WriteErrorLog(tran_type & vbNewLine & ex.ToString)
        End Try

    End Sub

    Private Sub cmboTranType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboTranType.SelectedIndexChanged

        ' Next stays disabled while the selected item's text is empty.
        If cmboTranType.SelectedItem.ToString = "" Then
            btnNext.Enabled = False
        Else
            btnNext.Enabled = True
        End If

    End Sub

End Class
