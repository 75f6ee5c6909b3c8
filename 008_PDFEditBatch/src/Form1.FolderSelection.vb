' Builds the sorted list of files for the batch edit from a chosen folder and filter pattern, and
' lets the user pick an annotation color. Choosing a folder and toggling the subfolder box both
' reset the shared filenamearray, nrFiles and nrFolders. Each then calls getfiles with 0 for the
' top folder only or 1 to include subfolders, then shrinks and sorts the array. The subfolder
' handler rescans the folder shown in LabelEditSourceFolder.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Common"

#End Region

#Region "EditGroup"

#End Region

#Region "EditGroup"

  Private Sub ButtonEditFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditFolder.Click
    FolderBrowserDialog1.Description = "Select the Source Folder"
    FolderBrowserDialog1.ShowNewFolderButton = True
    If (FolderBrowserDialog1.ShowDialog() = DialogResult.OK) Then
      Application.DoEvents()
      LabelEditSourceFolder.Text = FolderBrowserDialog1.SelectedPath

      If filenamearray.GetUpperBound(0) >= 0 Then
        Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
      End If

      ' Fixed capacity of 1,000,000 entries before getfiles runs; the ReDim below trims it.
      filenamearray = New String(999999) {}

      nrFiles = 0
      nrFolders = 0

      Dim filterstring As String
      filterstring = TextBoxEditFilter.Text.Trim
      If (filterstring = "") Then
        filterstring = "*.*"
      End If

      If CheckBoxEditSubfolders.Checked = False Then
        getfiles(FolderBrowserDialog1.SelectedPath, filterstring, 0)
        LabelEditNumberFiles.Text = nrFiles
        LabelEditNumberFolders.Text = nrFolders
      Else
        getfiles(FolderBrowserDialog1.SelectedPath, filterstring, 1)
        LabelEditNumberFiles.Text = nrFiles
        ' The extra one counts the selected root folder alongside the subfolders getfiles counted.
        LabelEditNumberFolders.Text = nrFolders + 1
      End If

      ' Keeps only the first nrFiles entries, so Sort sees no unused slots; with nrFiles = 0 the
      ' upper bound becomes -1, an empty array.
      ReDim Preserve filenamearray(nrFiles - 1)

      Application.DoEvents()

      Array.Sort(filenamearray)
      ButtonEditStop.Enabled = True
      ButtonEditOK.Enabled = True
    End If
  End Sub

  Private Sub CheckBoxEditSubfolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEditSubfolders.Click
    ' Skips the rescan while the label still shows its placeholder text, meaning no folder has
    ' been chosen yet.
    If Not LabelEditSourceFolder.Text = "Folder:" Then
      If filenamearray.GetUpperBound(0) >= 0 Then
        Array.Clear(filenamearray, 0, filenamearray.GetUpperBound(0))
      End If

      filenamearray = New String(999999) {}

      nrFiles = 0
      nrFolders = 0

      Dim filterstring As String
      filterstring = TextBoxEditFilter.Text.Trim
      If (filterstring = "") Then
        filterstring = "*.*"
      End If

      If CheckBoxEditSubfolders.Checked = False Then
        getfiles(LabelEditSourceFolder.Text, filterstring, 0)
      Else
        getfiles(LabelEditSourceFolder.Text, filterstring, 1)
      End If

      ReDim Preserve filenamearray(nrFiles - 1)

      Application.DoEvents()

      Array.Sort(filenamearray)
      LabelEditNumberFiles.Text = nrFiles
      LabelEditNumberFolders.Text = If(CheckBoxEditSubfolders.Checked, nrFolders + 1, nrFolders)
    End If
  End Sub

#End Region

#Region "Common"

  Private Sub LabelAnnotationColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelAnnotationColor.Click

    If ColorDialog1.ShowDialog() = DialogResult.OK Then
      LabelAnnotationColor.ForeColor = ColorDialog1.Color
    End If
  End Sub

#End Region

End Class
