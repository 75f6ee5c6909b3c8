''' <summary>
''' Shared globals for forms, file names and pages, plus a viewer form that keeps its embedded PDF
''' control's width tracking its own.
''' </summary>
Public Module ModuleMain
Public filename As String
Public frmView As FormViewer
''' <summary>
''' Upper bound 1 gives two elements, indexes 0 and 1.
''' </summary>
Public pages_array(1) As Integer
Public img_view As System.Drawing.Image
Public nrpages As Integer
Public currentfilename As String
Public frmMain As Form1
Public frmPages As FormPages
End Module

Public Class FormViewer
    Private Sub FormViewer_resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' A 600-wide form sets the control to 592.
            AxAcroPDF1.Width = Me.Width - 8
        Catch ex As Exception
            MessageBox.Show("Error. Make sure you have the latest version of the Adobe Reader (free version) installed.", "View PDF File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
