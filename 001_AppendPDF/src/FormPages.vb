''' <summary>
''' Lets the user choose which pages of one PDF to append, and in what order, using a list of page
''' numbers in ListBox2. Selection, move, reverse and reset buttons change the list, and the
''' selection count controls which buttons are enabled. OK writes the selected numbers, in list
''' order, into the shared pages_array as zero-based page indexes, then closes with an empty Tag.
''' Cancel closes with Tag "Cancel". The caller reads pages_array and Tag after the form closes, and
''' the View button opens the shared frmView on currentfilename at the selected page.
''' </summary>
Public Class FormPages
    Private Sub FormPages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer

        ' Every page starts selected, so pressing OK straight away appends the whole file in its
        ' original order.
        For i = 0 To ListBox2.Items.Count - 1
            ListBox2.SetSelected(i, True)
        Next i

        ' The viewer shows one page, so View is enabled only when the list holds exactly one page.
        If ListBox2.Items.Count > 1 Then
            ButtonView.Enabled = False
        ElseIf ListBox2.Items.Count = 1 Then
            ButtonView.Enabled = True
        Else
            ButtonView.Enabled = False
        End If

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        If MessageBox.Show("Are you sure you want to abort the process?", "Abort Process", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The shared viewer is closed here so it does not stay open for a file that is no
            ' longer being processed.
            If frmView.Visible Then frmView.Close()
            Me.Tag = "Cancel"
            Me.Close()
        End If
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        Dim items_in_list As Integer = ListBox2.Items.Count
        Dim items_selected As Integer = ListBox2.SelectedItems.Count
        Dim i As Integer
        Dim j As Integer

        ' This warns only when some pages, but exactly one, are selected. Selecting two of five
        ' pages passes without a prompt.
        If items_selected < items_in_list And items_selected = 1 Then
            If MessageBox.Show("Only one item in the list has been selected.  Only selected items will be processed.  OK to proceed.", "Selection", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        If items_selected = 0 Then
            If MessageBox.Show("No items in the list have been selected.  No pages in that file will be processed.  OK to proceed.", "Selection", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                ' If nothing is selected and frmMain lists only one file, nothing would be
                ' appended. The method returns without closing the form or writing pages_array.
                If frmMain.CheckedListBox1.Items.Count = 1 Then  'halt me still
                    MessageBox.Show("Exiting", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If

        If ListBox2.SelectedItems.Count > 0 Then
            ' With no selection the array gets one slot, which is filled with the -1 marker below.
            ReDim pages_array(ListBox2.SelectedItems.Count - 1)
        Else
            ReDim pages_array(ListBox2.SelectedItems.Count)
        End If
        Array.Clear(pages_array, 0, pages_array.GetUpperBound(0))
        'populate array to control which pages to append
        If ListBox2.SelectedItems.Count > 0 Then
            ' SelectedItems follows list order, so a moved page keeps its new place. Each item is
            ' stored minus one, so list item 3 becomes page index 2.
            For i = 0 To ListBox2.SelectedItems.Count - 1
                pages_array(i) = ListBox2.SelectedItems.Item(i) - 1
            Next i
        Else
            ' -1 marks "no pages from this file" for code that reads pages_array.
            pages_array(0) = -1
        End If
        Me.Tag = ""
        Me.Close()
    End Sub

    Private Sub ListBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ListBox2.SelectedItems.Count = 1 Then
            Button3.Enabled = True
            Button4.Enabled = True
            Button1.Enabled = True
        Else
            Button3.Enabled = False
            Button4.Enabled = False
            Button1.Enabled = False

        End If
    End Sub

    Public Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        'move item down one position in ListBox2

        Dim idx As Integer = ListBox2.SelectedIndex
        Dim val As String
        ' The last item cannot move down.
        If idx < ListBox2.Items.Count - 1 Then
            val = ListBox2.SelectedItem
            ' The copy is inserted before the original is removed, so the insert index skips past
            ' the following item. In [1,2,3] with idx 1, inserting at 3 gives [1,2,3,2], and
            ' removing index 1 gives [1,3,2].
            ListBox2.Items.Insert(idx + 2, val)
            ListBox2.Items.RemoveAt(idx)
            ListBox2.SelectedIndex = idx + 1
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim idx As Integer = ListBox2.SelectedIndex
        Dim val As String
        If idx > 0 Then
            val = ListBox2.SelectedItem
            ListBox2.Items.Insert(idx - 1, val)
            ' The original has shifted one place down because of the insert. With idx 2 in
            ' [1,2,3], inserting at 1 gives [1,3,2,3], and removing index 3 gives [1,3,2].
            ListBox2.Items.RemoveAt(idx + 1)
            ' In a multi-select list, setting SelectedIndex adds to the selection. Clearing it
            ' first leaves only the moved item selected.
            ListBox2.ClearSelected()
            ListBox2.SelectedIndex = idx - 1
        End If

    End Sub

    Private Sub ButtonSelectAll2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectAll2.Click
        '  Make sure two items are not selected for move up and down
        'disable move items up and down as well unless two or more items are selected.
        Dim i As Integer
        For i = 0 To ListBox2.Items.Count - 1
            ListBox2.SetSelected(i, True)
        Next i
        ' Moves act on a single selected item, so they stay off while everything is selected.
        Button3.Enabled = False
        Button4.Enabled = False
        Button1.Enabled = False
        'don't display the viewer
        If ListBox2.Items.Count > 1 Then
            ButtonView.Enabled = False
        Else
            ButtonView.Enabled = True
        End If
        Button1.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click

        'de-select all 
        Dim max_items As Integer = ListBox2.Items.Count
        Dim i As Integer
        ' The list is rebuilt as 1 to N, which undoes any reordering and leaves nothing selected.
        ' This is why every button is disabled afterwards.
        ListBox2.Items.Clear()
        For i = 1 To max_items
            ListBox2.Items.Add(i)
        Next i

        ButtonView.Enabled = False
        Button1.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub ListBox2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        ' A move only makes sense when there are at least two pages and exactly one of them is
        ' selected.
        If ListBox2.Items.Count > 1 And ListBox2.SelectedItems.Count = 1 Then
            Button3.Enabled = True
            Button4.Enabled = True
            Button1.Enabled = True
        Else
            Button3.Enabled = False
            Button4.Enabled = False
            Button1.Enabled = False
        End If
        ButtonView.Enabled = ListBox2.SelectedItems.Count = 1

    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        'automatically display selected item in the PDF reader
        Try
            If frmView.Visible Then
                ' SelectedItem is the first selected item, so the open viewer follows the most
                ' recently chosen single page.
                frmView.AxAcroPDF1.setCurrentPage(ListBox2.SelectedItem)
                frmView.BringToFront()
            End If
            If ListBox2.SelectedItems.Count > 1 Then
                ButtonView.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Button1.Enabled = False
            ElseIf ListBox2.SelectedItems.Count = 1 Then
                ButtonView.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                Button1.Enabled = True
            Else
                ButtonView.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Button1.Enabled = False
            End If
        Catch ex As Exception
            ' Errors from the PDF control are shown as a message instead of being raised from the
            ' list event.
            MessageBox.Show("Error. Make sure you have the latest version of the Adobe Reader (free version) installed.", "View PDF File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonView.Click
        'display selected page item
        Try
            If ListBox2.SelectedItems.Count > 1 Then
                MessageBox.Show("Please select a page from the pulldown list.", "View Pages", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' A viewer that is not visible is replaced with a new one. It is loaded with
            ' currentfilename and placed 16 pixels to the right of this form, with the same top
            ' edge.
            If frmView.Visible = False Then
                frmView = New FormViewer
                frmView.AxAcroPDF1.src = currentfilename
                frmView.AxAcroPDF1.setCurrentPage(ListBox2.SelectedItem)
                frmView.Top = Me.Top
                frmView.Left = Me.Left + Me.Width + 16
                frmView.ToolStripStatusLabel1.Text = currentfilename
                frmView.Show()

            End If

            ' This also runs when the viewer is already open, so an existing window jumps to the
            ' selected page.
            frmView.AxAcroPDF1.setCurrentPage(ListBox2.SelectedItem)
            frmView.BringToFront()

        Catch ex As Exception
            MessageBox.Show("Error. Make sure you have the latest version of the Adobe Reader (free version) installed.", "View PDF File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'move selected item to a new position entered by the user
        Dim r As Integer
        Dim new_row As String
        Dim sel_item As String
        sel_item = ListBox2.SelectedItem
        new_row = InputBox("Enter new location of page " & sel_item & "  (between 1 - " & ListBox2.Items.Count & ")." & vbCrLf & "You may enter a '?' for last page.")
        ' An empty reply, which includes a cancelled InputBox, leaves the list unchanged.
        If new_row <> "" Then
            new_row = new_row.Trim
            If new_row = "?" Then
                r = ListBox2.Items.Count - 1
            Else
                ' Val returns 0 for text that is not a number, giving -1, which is then clamped to
                ' the first position.
                r = Val(new_row) - 1
            End If
            If r < 0 Then r = 0
            ' With 5 pages, an entry of 10 gives r = 9, which is clamped to 4, the last position.
            If r > ListBox2.Items.Count - 1 Then r = ListBox2.Items.Count - 1
            ' The item is removed before it is inserted, so r is its index in the final list.
            ListBox2.Items.RemoveAt(ListBox2.SelectedIndex)
            ListBox2.Items.Insert(r, sel_item)
            Button1.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        End If
    End Sub

    Private Sub ButtonCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ButtonReverseOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReverseOrder.Click
        Dim max_items As Integer = ListBox2.Items.Count
        Dim i As Integer
        ListBox2.Items.Clear()
        ' The list is rebuilt as N down to 1 from scratch. Any manual reordering is lost, and 4
        ' pages become 4,3,2,1.
        For i = 0 To max_items - 1
            ListBox2.Items.Add(max_items - i)
        Next i
    End Sub

    Dim oFDimension As System.Drawing.Imaging.FrameDimension

End Class
