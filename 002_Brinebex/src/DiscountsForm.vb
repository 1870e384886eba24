Imports Brinebex.Ixvofen.SelProgNet

Public Class DiscountsForm

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Values are written back only on OK. The manager's setter re-checks SelectedIndex, so an
        ' out-of-range list index becomes -1.
        MainForm.DiscountManager.Multiplier = Me.Multiplier.Value
        MainForm.DiscountManager.SelectedIndex = Me.DiscountSetList.SelectedIndex
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Friend Sub DiscountsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Display and value members are set before DataSource, so the list shows descriptions as
        ' soon as it is bound.
        Me.DiscountSetList.DisplayMember = "Description"
        Me.DiscountSetList.ValueMember = "Name"
        Me.DiscountSetList.DataSource = MainForm.DiscountManager.DiscountSets

        ' Shows the manager's current set, or the first set when none is selected.
        Me.DiscountSetList.SelectedIndex = MainForm.DiscountManager.SelectedIndex
        If Me.DiscountSetList.Items.Count > 0 AndAlso Me.DiscountSetList.SelectedIndex < 0 Then
            Me.DiscountSetList.SelectedIndex = 0
        End If

        ' Called directly so the grid is filled even if setting the index above did not raise the
        ' event.
        Me.DiscountSetList_SelectedIndexChanged(sender, e)

        ' A negative setting hides the multiplier and forces it to 1, which OK then stores. A
        ' positive setting becomes the minimum, and zero shows the control with its own minimum.
        If My.Settings.PriceMultiplierMode < 0 Then
            Me.MultiplierLabel.Visible = False
            Me.Multiplier.Visible = False
            Me.Multiplier.Value = 1
        Else
            Me.MultiplierLabel.Visible = True
            Me.Multiplier.Visible = True
            ' Places the control 4 pixels to the right of its label.
            Me.Multiplier.Left = Me.MultiplierLabel.Left + Me.MultiplierLabel.Width + 4
            If My.Settings.PriceMultiplierMode > 0 Then
                Me.Multiplier.Minimum = My.Settings.PriceMultiplierMode
            End If
            Me.Multiplier.Value = MainForm.DiscountManager.Multiplier
        End If

    End Sub

    Private Sub DiscountSetList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscountSetList.SelectedIndexChanged
        Dim i As Integer = Me.DiscountSetList.SelectedIndex
        ' An invalid index falls back to the first set; with no sets at all, reading index 0
        ' raises an exception.
        If i < 0 OrElse i > (Me.DiscountSetList.Items.Count - 1) Then i = 0
        Me.DiscountsGrid.DataSource = MainForm.DiscountManager.DiscountSets(i).Discounts
    End Sub

End Class
