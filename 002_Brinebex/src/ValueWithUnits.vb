' Shows a number next to a chosen unit of measure, where the number is edited in either a spin box
' or a text box and the unit is picked from a drop-down, a spin list or a link that opens a menu.
' Setting UnitCategory looks up a category by name, and LoadUnitData fills all three unit lists
' from it. Picking a unit in any one list updates the others through ComboBox1, whose selected
' item is DisplayUnit, and ChangeDisplayValue converts the shown number from the unit recorded in
' _OldUnit. BaseValue converts between the display unit and the category's base unit.
' SuppressEvents and _UnitChanging decide when ValueChanged and DisplayUnitChanged are raised.
' Option Compare Text makes every = and Select Case string test in this file case-insensitive.
Option Compare Text

#Region "Imports"

Imports System.ComponentModel
Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.Translation

#End Region

Partial Public Class ValueWithUnits
    Inherits System.Windows.Forms.UserControl
    Implements ITranslatable

#Region "Value Control type"

    ''' <summary>
    ''' Chooses which control shows the number; SetAppearance shows that one and hides the other.
    ''' </summary>
    Enum ValueControlType
        TextBox
        UpDown
    End Enum

    ''' <summary>
    ''' The setter calls SetAppearance, so a style change takes effect right away, even at design
    ''' time.
    ''' </summary>
    <Category("Appearance"), DefaultValue(GetType(ValueControlType), "UpDown")> _
        Public Overloads Property ValueStyle() As ValueControlType
        Get
            Return _ValueStyle
        End Get
        Set(ByVal value As ValueControlType)
            _ValueStyle = value
            SetAppearance()
        End Set
    End Property
    Private _ValueStyle As ValueControlType = ValueControlType.UpDown
#End Region

#Region "Units Control type"

    ''' <summary>
    ''' Chooses which of the three unit controls is visible; all three stay loaded and in sync
    ''' whatever the style.
    ''' </summary>
    Enum UnitsControlType
        DropDown
        UpDown
        Link
    End Enum

    <Category("Appearance"), DefaultValue(GetType(UnitsControlType), "Link")> _
    Public Overloads Property UnitsStyle() As UnitsControlType
        Get
            Return _UnitsStyle
        End Get
        Set(ByVal value As UnitsControlType)
            _UnitsStyle = value
            SetAppearance()
        End Set
    End Property
    Private _UnitsStyle As UnitsControlType = UnitsControlType.Link
#End Region

    ''' <summary>
    ''' The getter reads only the spin box width, so the setter gives both value controls the same
    ''' width, and SetAppearance then moves the unit controls to the new right edge.
    ''' </summary>
    <Category("Layout"), DefaultValue(GetType(Integer), "60")> _
    Public Overloads Property ValueWidth() As Integer
        Get
            ValueWidth = Me.NumericUpDown1.Width
        End Get
        Set(ByVal value As Integer)
            Me.NumericUpDown1.Width = value
            Me.TextBox1.Width = value
            Me.SetAppearance()
        End Set
    End Property

    <Category("Data")> _
    <Description("The name of the category of units.")> _
    Public Property UnitCategory() As String
        Get
            Return _Category.Name
        End Get
        Set(ByVal Value As String)
            ' Setting the current name again, in any case, returns before the reset, so the lists
            ' and the number are left as they are.
            If String.Compare(Value, _Category.Name, True) = 0 Then Return
            ' A name that matches no category leaves Unitless, and the unit lists are not
            ' reloaded, so they still hold the previous category's units.
            _Category = Brinebex.Ixvofen.UnitCategory.Unitless
            For Each c As Brinebex.Ixvofen.UnitCategory In UnitConverter.Categories
                If String.Compare(Value, c.Name, True) = 0 Then
                    _Category = c
                    ' Clearing _OldUnit makes the next ChangeDisplayValue treat the current number
                    ' as already being in the new category's first unit, so no conversion between
                    ' categories is attempted.
                    _OldUnit = ""
                    ' _Category must be assigned first, because LoadUnitData looks the category up
                    ' again by the name the getter returns.
                    LoadUnitData()
                    ChangeDisplayValue()
                End If
            Next
        End Set
    End Property
    Dim UnitConverter As UnitConverter = UnitConverter.Default
    Dim _Category As Brinebex.Ixvofen.UnitCategory = Brinebex.Ixvofen.UnitCategory.Unitless

    <Description("The base unit for the UnitCategory.")> _
    Public ReadOnly Property BaseUnit() As UnitData
        Get
            ' A category without a base unit gives UnitData.None, so the conversions below always
            ' get a symbol.
            Dim unit As UnitData = _Category.BaseUnit
            If unit Is Nothing Then
                Return UnitData.None
            Else
                Return unit
            End If
        End Get
    End Property

    <Description("The current value in the base unit for the UnitCategory.")> _
    Public Property BaseValue() As Double
        Get
            ' Goes through DisplayValue, so in text-box style this parses the typed text and
            ' throws if it is not a number.
            Return UnitConverter.Convert(Me.DisplayValue, DisplayUnit.Symbol, BaseUnit.Symbol)
        End Get
        Set(ByVal value As Double)
            Me.SetBaseValue(value)
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            ' Gives the "G" format of ToString, for example a number followed by its unit symbol.
            Return ToString()
        End Get
        Set(ByVal value As String)
            Throw New NotSupportedException("The ValueWithUnits.Text property is read-only.")
        End Set
    End Property

    Public Property Value() As Double
        Get
            ' Reads the spin box whatever ValueStyle is, unlike DisplayValue, which reads the text
            ' box in text-box style.
            Return Me.NumericUpDown1.Value
        End Get
        Set(ByVal Value As Double)
            Try
                ' Decimal places are chosen from the new value by the current unit, before
                ' SetDisplayValue writes the text box with that many places.
                Me.NumericUpDown1.DecimalPlaces = Me.DisplayUnit.DecimalPlaces(Value)
                SetDisplayValue(Value)
                TextBox1.Text = String.Format(My.Application.Culture, "{0:N" & Me.NumericUpDown1.DecimalPlaces & "}", Value)
            Catch ex As Exception
                ' A failure, such as a value outside the spin box's Minimum and Maximum, or one
                ' too large for Decimal, leaves the spin box as it was and shows this marker in
                ' the text box.
                Me.TextBox1.Text = "#ERROR"
            End Try
        End Set
    End Property

    <Category("Data") _
    , Description("The current value in display units.")> _
    Public ReadOnly Property DisplayValue() As Double
        Get
            If ValueStyle = ValueControlType.UpDown Then
                ' An emptied spin box counts as 0 instead of its last held Value; see
                ' NumericUpDown1_KeyPress.
                If NumericUpDown1.Text = "" Then
                    Return 0
                Else
                    Return Me.NumericUpDown1.Value
                End If
            Else
                ' Uses the current thread culture and throws on text that is not a number.
                Return Double.Parse(TextBox1.Text)
            End If
        End Get
    End Property

    <Category("Data") _
    , Description("The current display unit.")> _
    Public ReadOnly Property DisplayUnit() As UnitData
        Get
            ' ComboBox1 is the one source of the unit, because the link menu and the spin list
            ' both copy their choice into it.
            Dim unit As UnitData = TryCast(Me.ComboBox1.SelectedItem, UnitData)
            If unit Is Nothing Then
                Return UnitData.None
            Else
                Return unit
            End If
        End Get
    End Property

    <Description("The current value in display units including the unit symbol in localized form.")> _
    Public ReadOnly Property DisplayText() As String
        Get
            ' Each "?" in the unit's format string becomes the decimal-place count, so a format of
            ' "{0:N?} {1}" with 2 places becomes "{0:N2} {1}", giving the value and then the
            ' symbol.
            Return String.Format(My.Application.Culture, Replace(Me.DisplayUnit.FormatString, "?", Me.NumericUpDown1.DecimalPlaces, , , CompareMethod.Text), Me.DisplayValue, Me.DisplayUnit.Symbol)
        End Get
    End Property

    Private _SelectOnFocus As Boolean = True
    Public Property SelectOnFocus() As Boolean
        Get
            Return _SelectOnFocus
        End Get
        Set(ByVal value As Boolean)
            _SelectOnFocus = value
        End Set
    End Property

    Private _Translator As Translation.ITranslator
    Public ReadOnly Property Translator() As Translation.ITranslator
        Get
            ' Until Translate receives a provider, the shared default translator is used.
            If _Translator IsNot Nothing Then
                Return _Translator
            Else
                Return Translation.Translator.Default
            End If
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        ' Events are turned on before the designer controls are built; SetAppearance then applies
        ' the default styles to them.
        Me.SuppressEvents = False
        InitializeComponent()
        SetAppearance()
    End Sub

    Public Event DisplayUnitChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region "Control Events "

    ''' <summary>
    ''' Only stops the two public events; unit syncing and value conversion inside the control still
    ''' run.
    ''' </summary>
    Public Property SuppressEvents() As Boolean
        Get
            Return _SuppressEvents
        End Get
        Set(ByVal value As Boolean)
            _SuppressEvents = value
        End Set
    End Property
    Private _SuppressEvents As Boolean

#End Region

    Protected Sub SetAppearance()
        Select Case ValueStyle
            Case ValueControlType.TextBox
                Me.TextBox1.Visible = True : Me.NumericUpDown1.Visible = False
            Case ValueControlType.UpDown
                Me.TextBox1.Visible = False : Me.NumericUpDown1.Visible = True
        End Select
        Select Case UnitsStyle
            Case UnitsControlType.DropDown
                Me.ComboBox1.Visible = True
                Me.LinkLabel1.Visible = False
                Me.DomainUpDown1.Visible = False
            Case UnitsControlType.Link
                Me.ComboBox1.Visible = False
                Me.LinkLabel1.Visible = True
                Me.DomainUpDown1.Visible = False
            Case UnitsControlType.UpDown
                Me.ComboBox1.Visible = False
                Me.LinkLabel1.Visible = False
                Me.DomainUpDown1.Visible = True
        End Select
        Dim c As Control
        For Each c In Me.Controls
            ' Controls at the left edge (the two value controls) stay put, and every other control
            ' is placed 4 pixels right of the text box.
            If c.Left <> 0 Then c.Left = Me.TextBox1.Width + 4
        Next
        ' The value controls take the height of the visible drop-down, or otherwise of the spin
        ' list, so the row lines up.
        If ComboBox1.Visible Then
            Me.TextBox1.Height = ComboBox1.Height
            Me.NumericUpDown1.Height = ComboBox1.Height
        Else
            Me.TextBox1.Height = DomainUpDown1.Height
            Me.NumericUpDown1.Height = DomainUpDown1.Height
        End If
    End Sub

    Protected Sub SetBaseValue(ByVal baseValue As Double)
        ' Converts from the base unit's symbol into the current display unit's symbol before
        ' showing it.
        Me.SetDisplayValue(UnitConverter.Convert(baseValue, BaseUnit.Symbol, DisplayUnit.Symbol))
    End Sub

    Protected Sub SetDisplayValue(ByVal displayValue As Double)
        ' The previous value is kept so the event below can be raised in the one case the spin box
        ' does not raise it itself.
        Dim oldValue As Decimal = Me.NumericUpDown1.Value
        Me.NumericUpDown1.Value = displayValue
        Me.TextBox1.Text = String.Format(My.Application.Culture, "{0:N" & Me.NumericUpDown1.DecimalPlaces & "}", displayValue)
        ' When the value changes, the spin box's own ValueChanged already reaches OnValueChanged,
        ' so it is raised here only when the value stayed the same, giving one event either way.
        If Me.NumericUpDown1.Value = oldValue Then OnValueChanged()
    End Sub

    Protected Sub SetDisplayValue(ByVal displayValue As Double, ByVal unit As String)
        ' The symbol is matched without regard to case; a symbol not in the category changes
        ' nothing.
        For Each u As UnitData In Me._Category.AllUnits
            If String.Compare(unit, u.Symbol, True) = 0 Then
                ' Selecting the unit fires ComboBox1_SelectedIndexChanged, which converts the old
                ' number into it first; the given value then overwrites that result.
                ComboBox1.SelectedItem = u
                SetDisplayValue(displayValue)
                Return
            End If
        Next
    End Sub

    Protected Sub LoadUnitData()
        ' Load the drop-down list based on the category.
        Me.ComboBox1.Items.Clear()
        Me.DomainUpDown1.Items.Clear()
        Me.ContextMenuStrip1.Items.Clear()
        ' Items are UnitData objects, and the drop-down shows their Symbol.
        ComboBox1.DisplayMember = "Symbol"
        ComboBox1.ValueMember = "Name"
        Dim category As Brinebex.Ixvofen.UnitCategory = UnitConverter.Category(UnitCategory)
        If category IsNot Nothing Then
            For Each u As UnitData In category.AllUnits
                Me.ComboBox1.Items.Add(u)
                ' The first Add selects index 0, which fires ComboBox1_SelectedIndexChanged while
                ' DomainUpDown1 is still empty.
                If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
            Next
            DomainUpDown1.Items.AddRange(ComboBox1.Items)
            If DomainUpDown1.Items.Count > 0 Then DomainUpDown1.SelectedIndex = 0
            For Each u As UnitData In category.AllUnits
                ' The menu holds plain symbol text in the same order as ComboBox1, and
                ' ContextMenuStrip1_ItemClicked relies on this order to map a clicked entry back
                ' to a UnitData.
                Me.ContextMenuStrip1.Items.Add(u.Symbol)
            Next
            If Me.ContextMenuStrip1.Items.Count > 0 Then
                Me.ContextMenuStrip1.Items(0).Select()
                ' The link shows the first unit, matching the first item chosen in the other two
                ' lists.
                Me.LinkLabel1.Text = Me.ContextMenuStrip1.Items(0).Text
            End If
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' True while a menu click updates ComboBox1 and DomainUpDown1, so their handlers do not raise
    ''' DisplayUnitChanged before the menu handler does.
    ''' </summary>
    Private _UnitChanging As Boolean

    Protected Sub OnDisplayUnitChanged()
        If Not SuppressEvents AndAlso Not _UnitChanging Then
            RaiseEvent DisplayUnitChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Protected Sub OnValueChanged()
        If Not SuppressEvents Then
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Public Overloads Overrides Function ToString() As String
        Return Me.ToString(Nothing, Nothing)
    End Function

    Public Overloads Function ToString(ByVal format As String, ByVal fp As System.IFormatProvider) As String
        ' Because of Option Compare Text, "g" also selects the general format below.
        If String.IsNullOrEmpty(format) Then format = "G"
        If fp IsNot Nothing Then
            Dim cf As System.ICustomFormatter = CType(fp.GetFormat(GetType(System.ICustomFormatter)), System.ICustomFormatter)
            If cf IsNot Nothing Then
                ' A custom formatter from the provider takes over all formatting, including the
                ' "G" case.
                Return cf.Format(format, Me, fp)
            End If
        End If
        Select Case format
            Case "G"
                Dim displayFormat As String = Replace(DisplayUnit.FormatString, "?", Me.NumericUpDown1.DecimalPlaces, , , CompareMethod.Text)
                Dim ci As System.Globalization.CultureInfo = Me.Translator.SpecificCulture
                ' Formats the spin box value, not DisplayValue, with the translator's specific
                ' culture, using the same "?" substitution as DisplayText.
                Return String.Format(ci, displayFormat, Me.NumericUpDown1.Value, DisplayUnit.Symbol)
            Case Else
                ' Any other format string gives the base object text and not the value.
                Return MyBase.ToString()
        End Select
    End Function

    Private Sub AutoSizeUnits(ByVal control As Control)
        Using Me.CreateGraphics()
            Dim minWidth As Double = 0
        End Using
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        'Popup the menu
        Dim m As ContextMenuStrip = Me.LinkLabel1.ContextMenuStrip
        ' Opens the link label's menu at the control's lower-right corner, since Size is used as a
        ' point in control coordinates.
        m.Show(Me, Me.Size)
    End Sub

    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Me.LinkLabel1.Text = e.ClickedItem.Text
        ' The flag is cleared in Finally so that an exception while selecting cannot leave
        ' DisplayUnitChanged blocked for good.
        _UnitChanging = True
        Try
            ' The clicked entry's index in the menu is used as the index into ComboBox1, which
            ' works because LoadUnitData filled both in the same order.
            Me.ComboBox1.SelectedItem = ComboBox1.Items(e.ClickedItem.Owner.Items.IndexOf(e.ClickedItem))
            Me.DomainUpDown1.SelectedItem = Me.ComboBox1.SelectedItem
        Finally
            _UnitChanging = False
        End Try
        ' The combo handler has already converted and updated _OldUnit, so this conversion is from
        ' the new unit to itself; DisplayUnitChanged is then raised once.
        ChangeDisplayValue()
        OnDisplayUnitChanged()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Mono's DomainUpDown throws for an item it doesn't hold (LoadUnitData fills it after the combo box).
        If Me.DomainUpDown1.Items.Contains(Me.ComboBox1.SelectedItem) Then Me.DomainUpDown1.SelectedItem = Me.ComboBox1.SelectedItem
        If Me.ComboBox1.SelectedItem IsNot Nothing Then
            Try
                ' SelectedItem is an Object, so Symbol is resolved at run time; any failure is
                ' swallowed and the link keeps its old text.
                Me.LinkLabel1.Text = Me.ComboBox1.SelectedItem.Symbol
            Catch ex As Exception
                ' There is probably nothing there.
            End Try
        End If
        ChangeDisplayValue()
        OnDisplayUnitChanged()
    End Sub

    Private Sub DomainUpDown1_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DomainUpDown1.SelectedItemChanged
        ' Setting ComboBox1 fires its handler, which converts the number and can raise
        ' DisplayUnitChanged before the lines below run again.
        Me.ComboBox1.SelectedItem = Me.DomainUpDown1.SelectedItem
        If Me.ComboBox1.SelectedItem IsNot Nothing Then
            Try
                Me.LinkLabel1.Text = Me.ComboBox1.SelectedItem.Symbol
            Catch ex As Exception
                ' There is probably nothing there.
            End Try
        End If
        ChangeDisplayValue()
        OnDisplayUnitChanged()
    End Sub

    Public Sub ChangeDisplayUnit(ByVal newUnit As String)
        'change the control to new NewUnit
        Dim category As Brinebex.Ixvofen.UnitCategory = UnitConverter.Category(UnitCategory)
        ' Symbols are matched without regard to case; an unknown symbol leaves the unit and the
        ' number unchanged.
        For Each u As UnitData In category.AllUnits
            If u.Symbol = newUnit Then
                LinkLabel1.Text = u.Symbol
                For index As Integer = 0 To ComboBox1.Items.Count - 1
                    ' The matching index is found by comparing each item's ToString with the
                    ' requested symbol.
                    If ComboBox1.Items(index).ToString = newUnit Then ComboBox1.SelectedIndex = index : Exit For
                Next
                DomainUpDown1.SelectedItem = ComboBox1.SelectedItem
                ChangeDisplayValue()
                OnDisplayUnitChanged()
                Return
            End If
        Next

    End Sub
    Private _OldUnit As String

    Private Sub ChangeDisplayValue()
        ' An empty _OldUnit means there is no earlier unit, so the number is taken as already
        ' being in the current one.
        If String.IsNullOrEmpty(_OldUnit) Then _OldUnit = Me.DisplayUnit.Symbol
        Dim myValue As Decimal
        Dim sourceValue As Double = NumericUpDown1.Value
        Dim typedValue As Double
        ' In text-box style the typed number, if it parses, is the source, so text edits survive a
        ' unit change.
        If ValueStyle = ValueControlType.TextBox AndAlso Double.TryParse(TextBox1.Text, typedValue) Then sourceValue = typedValue
        Try
            ' For example, with _OldUnit "m" and a new unit "cm", a converter that maps 2 m to 200
            ' cm stores 200 in the spin box.
            myValue = CDec(UnitConverter.Convert(sourceValue, _OldUnit, DisplayUnit.Symbol))
            Me.NumericUpDown1.Value = myValue
        Catch ex As Exception
            ' A failed conversion keeps the old number, reports the error in a message box, and
            ' carries on to update the limits and text.
            MsgBox(String.Format("{0}" & ControlChars.CrLf & "Converting {1} from '{2}' to '{3}'", ex.Message, NumericUpDown1.Value, _OldUnit, Me.DisplayUnit.Symbol), , "ValueWithUnits")
        End Try
        NumericUpDown1.DecimalPlaces = DisplayUnit.DecimalPlaces(NumericUpDown1.Value)
        ' Limits are capped at ±999,999,999 so that a unit reporting very large bounds still
        ' converts to Decimal without overflow.
        NumericUpDown1.Minimum = CDec(Math.Max(CDbl(-999999999), DisplayUnit.MinValue))
        NumericUpDown1.Maximum = CDec(Math.Min(CDbl(999999999), DisplayUnit.MaxValue))
        NumericUpDown1.Increment = CDec(DisplayUnit.Increment(NumericUpDown1.Value))
        TextBox1.Text = String.Format(Translator.SpecificCulture, "{0:N" & NumericUpDown1.DecimalPlaces & "}", NumericUpDown1.Value)
        ' Recording the unit now makes it the source of the next conversion.
        _OldUnit = DisplayUnit.Symbol
    End Sub

    Private Sub Control_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Enter, DomainUpDown1.Enter, TextBox1.Enter
        'set focus on box selected
        If SelectOnFocus Then
            If TextBox1.Visible Then
                TextBox1.Select(0, TextBox1.Text.Length)
            End If
            If NumericUpDown1.Visible Then
                NumericUpDown1.Select(0, NumericUpDown1.ToString.Length)
            End If
            If DomainUpDown1.Visible Then
                DomainUpDown1.Select(0, NumericUpDown1.ToString.Length)
            End If
        End If
    End Sub

#Region "ITranslatable Members"

    Public Sub Translate(ByVal culture As System.Globalization.CultureInfo, ByVal provider As Translation.ITranslationProvider) Implements Translation.ITranslatable.Translate
        ' Without a provider, the earlier or default translator stays in use.
        If provider IsNot Nothing Then _Translator = provider.GetTranslator(Of Translation.ITranslator)()

        'translate each unit  
        Dim category As Brinebex.Ixvofen.UnitCategory = UnitConverter.Category(UnitCategory)
        If category IsNot Nothing Then
            Dim x As String
            For Each u As UnitData In category.AllUnits
                ' Symbols and formats are looked up by the unit's name, and a result equal to the
                ' name, in any case, counts as untranslated and leaves the old value.
                x = Translator.Translate(u.Name, "UnitSymbols", culture)
                If String.Compare(x, u.Name, True) <> 0 Then
                    ' This changes the UnitData object itself, so the new symbol is what the
                    ' lists, DisplayUnit and conversions use after the reload.
                    u.Symbol = x
                End If
                x = Translator.Translate(u.Name, "UnitFormats", culture)
                If String.Compare(x, u.Name, True) <> 0 Then
                    u.FormatString = x
                End If
            Next
            ' Rebuilding the lists shows the translated symbols and selects the first unit again.
            Me.LoadUnitData()
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.KeyPress, NumericUpDown1.TextChanged
        ' Mono marks no typed text as an edit once the up-down has rewritten its text unchanged, so
        ' Value and leaving the box would keep the old number. Emptied text is no edit: leaving the
        ' box keeps it empty, and DisplayValue counts it as 0.
        If TypeOf e Is KeyPressEventArgs OrElse NumericUpDown1.Text = "" Then
            ' UserEdit is a non-public property of UpDownBase, so it is reached by reflection; it
            ' is set to True on a key press and to False when the text is emptied, and if the
            ' property is not found this line throws.
            GetType(System.Windows.Forms.UpDownBase).GetProperty("UserEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(NumericUpDown1, TypeOf e Is KeyPressEventArgs)
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Every change of the spin box value, including those made by ChangeDisplayValue during a
        ' unit change, reaches ValueChanged here unless SuppressEvents is set.
        OnValueChanged()
    End Sub

#End Region

End Class
