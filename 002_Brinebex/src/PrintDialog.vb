' A dialog that runs a PDF or Excel producer chosen by ExportFormat when OK is clicked, showing a
' wait cursor until it finishes. When shown, it fills a disabled checklist with fixed entries,
' each project item and its result models, and adds a pre-checked "Current Selection" entry when
' rows are selected in the results grid.
Imports Brinebex.Ixvofen.SelProgNet

Public Class PrintDialog

	Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
		Try
			Me.Cursor = Cursors.WaitCursor

			Select Case ExportFormat.SelectedIndex
				Case 0 'PDF
					Dim ep As New PdfProducer(Nothing)
					ep.Execute()

				Case 1 'Excel
					Dim ep As New ExcelProducer(Nothing)
					ep.Execute()

			End Select

		Finally
			' The cursor is reset even when a producer throws, but the exception then propagates
			' and the dialog stays open.
			Me.Cursor = Cursors.Default
		End Try
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub PrintDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Index 0 preselects the PDF option.
		Me.ExportFormat.SelectedIndex = 0
	End Sub

	Private Sub PrintDialog_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Me.Label1.Text = MainForm.CurrentProject.Name

		With Me.CheckedListBox1

			.Items.Clear()
			.Items.Add("Cover Page", False)
			.Items.Add("Project Summary", False)

			For Each pi As ProjectItem In MainForm.CurrentProject.Items

				.Items.Add(pi.Name, False)

				For Each pir As ProjectItemResult In pi.Results
					' Each result is listed under its item by its "model" value.
					.Items.Add(pir.Item("model"), False)
				Next

			Next

			If MainForm.ResultsGrid.SelectedRows.Count > 0 Then .Items.Add("Current Selection", True)

			.Enabled = False

		End With

	End Sub
End Class
