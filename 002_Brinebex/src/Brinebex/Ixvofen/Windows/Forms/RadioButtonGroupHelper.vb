' Treats the radio buttons directly inside one container as a group and reports which one is
' checked, as an index or as the control. The list is built once in the constructor, and
' SelectedIndex and SelectedItem both read each button's Checked state live from that list.
Namespace Brinebex.Ixvofen.Windows.Forms

Public Class RadioButtonGroupHelper
    Private _Container As Control
    Private _Items As New List(Of RadioButton)

    Public Sub New(ByVal control As Control)
        ' If a radio button is passed in, its siblings form the group, so the search moves up to
        ' its parent.
        If TypeOf (control) Is RadioButton Then
            _Container = control.Parent
        Else
            _Container = control
        End If

        _Items.Clear()
        For Each c As Control In _Container.Controls
            If TypeOf (c) Is RadioButton Then _Items.Add(CType(c, RadioButton))
        Next
    End Sub

    Public Property SelectedIndex() As Integer
        Get
            For i As Integer = 0 To Items.Count - 1
                If Items(i).Checked Then Return i
            Next
            Return -1
        End Get
        Set(ByVal value As Integer)
            ' Valid values run from -1 to Count-1. With three buttons, 3 throws, and -1 unchecks
            ' every button.
            If value < -1 Then Throw New ArgumentOutOfRangeException
            If value >= _Items.Count Then Throw New ArgumentOutOfRangeException

            If value > -1 Then
                Items(value).Checked = True
            Else
                For Each ctrl As RadioButton In Items
                    ctrl.Checked = False
                Next
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedItem() As RadioButton
        Get
            If SelectedIndex = -1 Then
                Return Nothing
            End If
            Return Items(SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property Items() As IList(Of RadioButton)
        Get
            Return _Items
        End Get
    End Property
End Class
End Namespace
