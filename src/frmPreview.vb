''' <summary>
''' Print preview window. pages sets the spin box limit, and the spin box picks the page the preview
''' starts on. Print raises ResetPage, prints the preview's document to the printer chosen in the
''' dialog, and closes the form.
''' </summary>
Public Class frmPreview
    Public Property pages As Integer

    Public Event ResetPage()

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        PrintDialog1.Document = preview.Document
        If (PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
            ' Gives subscribers a chance to reset page state before the document is rendered again
            ' for printing.
            RaiseEvent ResetPage()
            ' The preview leaves its own controller on the document, which would print into it again.
            preview.Document.PrintController = New Printing.StandardPrintController
            preview.Document.Print()
            Me.Close()
        End If
    End Sub

    Private Sub frmPreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        numPage.Maximum = pages
        numPage.Value = 1
    End Sub

    Private Sub numPage_ValueChanged(sender As Object, e As EventArgs) Handles numPage.ValueChanged
        ' The spin box is 1-based and StartPage is 0-based, so a value of 3 shows the third page.
        preview.StartPage = Convert.ToInt32(numPage.Value - 1)
    End Sub
End Class
