''' <summary>
''' Lets the user reorder a list of names by dragging them within a list box, then writes the new
''' order back into the DataTable in ListData. The caller sets ListData before showing the dialog.
''' Load copies each row's "name" value into the list, and OK rebuilds the table's rows in list
''' order.
''' </summary>
Public Class frmReorder
    Public ListData As DataTable


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ListData.Rows.Clear()

        For Each k In ListBox1.Items
            ' Rows.Add fills columns by position, so each name goes into the row's first column,
            ' while Load reads the "name" column.
            ListData.Rows.Add(k.ToString)

        Next

        ' Accepting changes marks the rebuilt rows as unchanged, so the table does not report them
        ' as newly added rows.
        ListData.AcceptChanges()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub listBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown

        If Me.ListBox1.SelectedItem Is Nothing Then Return
        ' Starts a move drag that carries the selected string; DragDrop reads it back with GetData
        ' as a String.
        Me.ListBox1.DoDragDrop(Me.ListBox1.SelectedItem, DragDropEffects.Move)


    End Sub

    Private Sub listBox1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragOver

        e.Effect = DragDropEffects.Move

    End Sub

    Private Sub ListBox1_DragDrop1(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop

        ' Get the index of the item the mouse is below.
        Dim targetIndex As Integer = ListBox1.IndexFromPoint(ListBox1.PointToClient(New Point(e.X, e.Y)))

        ' A drop below the last item gives -1, so the item goes last. With 3 items, targetIndex
        ' becomes 2; after Remove leaves 2 items, Insert(2) appends it.
        If targetIndex < 0 Then targetIndex = ListBox1.Items.Count - 1
        Dim selected = e.Data.GetData(GetType(System.String))
        ' Remove takes out the first item equal to the string, so if two names are the same, the
        ' first copy is the one that moves.
        Me.ListBox1.Items.Remove(selected)
        Me.ListBox1.Items.Insert(targetIndex, selected)

    End Sub

    Private Sub frmReorder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ListData IsNot Nothing Then

            For Each r As DataRow In ListData.Rows
                ListBox1.Items.Add(r("name"))
            Next
        End If

    End Sub
End Class
