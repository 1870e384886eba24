' Runs an options dialog that remembers, for each product type, which ranges and which statuses
' the user has ticked, stores its own control states as name=value strings in the application
' settings, and switches the application language. Initialize translates the form, restores the
' saved control states, rebuilds the range list from the status option buttons and copies the
' ticks into two Hashtables keyed by product type. RangeNameFilter and RangeStatusFilter turn
' those copies into comma-separated strings for callers, filling a missing product type from the
' controls first. Option Compare Text makes every = and <> between strings in this class
' case-insensitive.
Option Compare Text

Imports System.Globalization
Imports Brinebex.Ixvofen.Translation
Imports Brinebex.Ixvofen.Windows.Forms
Imports System.IO
Imports System.Collections.Specialized
Imports System.Text

Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only the main form's current product type is written back from the controls; entries
        ' already held for other product types stay as they were.
        SaveSelectedRanges(My.Forms.MainForm.ProductType)
        SaveSelectedStatuses(My.Forms.MainForm.ProductType)
        SaveOptions()
        ' The culture from before the change is kept as the fallback for an unreadable language
        ' value and as the baseline for spotting a real change.
        Dim prevCulture As CultureInfo = My.Application.Culture
        Dim item As TextValuePair = CType(LanguageList.SelectedItem, TextValuePair)
        If item IsNot Nothing Then
            Dim c As CultureInfo
            Try
                ' GetCultureInfo throws for an unknown name, so the catch keeps the previous
                ' culture rather than failing the whole OK.
                c = CultureInfo.GetCultureInfo(item.Value)
            Catch ex As Exception
                c = prevCulture
            End Try
            Translator.Default.Culture = c
            ' Under Option Compare Text, names that differ only in letter case, such as "de-de"
            ' and "de-DE", count as equal and cause no switch.
            If Translator.Default.SpecificCulture.Name <> prevCulture.Name Then
                My.Application.ChangeCulture(Translator.Default.SpecificCulture.Name)
                My.Application.ChangeUICulture(Translator.Default.SpecificCulture.Name)
                ' After the culture switch, the numeric controls here and on the main form are
                ' rewritten in the new number format, and the settings are saved a second time.
                UpdateUpDownControls(TabControl1)
                SaveOptions()
                UpdateUpDownControls(My.Forms.MainForm.TabControl1)
            End If
        End If
        My.Forms.MainForm.TranslateControl(Me)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub StatusOption_Click(sender As System.Object, e As System.EventArgs) Handles CurrentOption.Click, ObsoleteOption.Click, ProposedOption.Click
        ' Rebuilds the list for the ticked statuses first, so the tri-state box below reflects the
        ' new list. For example, 3 checked out of 5 gives Indeterminate, 0 gives Unchecked and 5
        ' gives Checked.
        PopulateRangeList(My.Forms.MainForm.ProductType)

        Dim checkedCount As Integer = RangeList.CheckedItems.Count
        If checkedCount = 0 Then
            CheckAllNone.CheckState = CheckState.Unchecked
        ElseIf checkedCount = RangeList.Items.Count Then
            CheckAllNone.CheckState = CheckState.Checked
        Else
            CheckAllNone.CheckState = CheckState.Indeterminate
        End If
    End Sub

    Private Sub RangeList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles RangeList.SelectedIndexChanged
        Dim checkedCount As Integer = RangeList.CheckedItems.Count
        If checkedCount = 0 Then
            CheckAllNone.CheckState = CheckState.Unchecked
        ElseIf checkedCount = RangeList.Items.Count Then
            CheckAllNone.CheckState = CheckState.Checked
        Else
            CheckAllNone.CheckState = CheckState.Indeterminate
        End If
    End Sub

    ''' <summary>
    ''' Setting CheckState from the handlers above also raises this event; the Indeterminate exit
    ''' stops that from overwriting a partial selection.
    ''' </summary>
    Private Sub CheckAllNone_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckAllNone.CheckedChanged
        ' Get rid of those indeterminate clicks
        If CheckAllNone.CheckState = CheckState.Indeterminate Then
            Exit Sub
        End If

        ' Checked is True for Checked and False for Unchecked, so every item follows the box.
        For i As Integer = 0 To RangeList.Items.Count - 1
            RangeList.SetItemChecked(i, CheckAllNone.Checked)
        Next
    End Sub

    Private Sub OptionsForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Initialize()
    End Sub

    ''' <summary>
    ''' The order matters: saved settings must be loaded before the range list is built, and the
    ''' list must exist before its ticks are copied, so the filters have values before the user
    ''' presses OK.
    ''' </summary>
    Private Sub Initialize()
        My.Forms.MainForm.TranslateControl(Me)
        LoadOptions()
        StatusOption_Click(Me, Nothing)
        SaveSelectedRanges(My.Forms.MainForm.ProductType)
        SaveSelectedStatuses(My.Forms.MainForm.ProductType)
        Initialized = True
    End Sub

    ''' <summary>
    ''' Both tables map a product type to a List(Of String); a product type with no entry yields
    ''' Nothing.
    ''' </summary>
    Private SelectedRanges As New Hashtable
    Private SelectedStatuses As New Hashtable

    ''' <summary>
    ''' Each item's text is "name&lt;Tab&gt;description", and SaveSelectedRanges splits on that tab.
    ''' A range is listed only when its status matches a ticked option.
    ''' </summary>
    Private Sub PopulateRangeList(ByVal productType As String)
        RangeList.Items.Clear()
        Dim rangeNames As List(Of String) = CType(SelectedRanges.Item(productType), List(Of String))
        If rangeNames Is Nothing Then
            rangeNames = New List(Of String)
        End If
        For Each figure As DataManager.Range In DataManager.Default.GetRanges(productType)
            If CurrentOption.Checked AndAlso figure.Status = "Current" Then

            ElseIf ProposedOption.Checked AndAlso figure.Status = "Proposed" Then

            ElseIf ObsoleteOption.Checked AndAlso figure.Status = "Obsolete" Then

            Else
                Continue For
            End If
            ' An empty saved list ticks every item, so a first use starts fully selected. With a
            ' saved list {"A"} and ranges A and B, only A is ticked.
            RangeList.Items.Add(figure.Name & vbTab & figure.Description, (rangeNames.Count = 0) OrElse rangeNames.Contains(figure.Name))
        Next
    End Sub

    Private Sub SaveSelectedRanges(ByVal productType As String)
        Dim rangeNames As New List(Of String)
        Dim item As String
        For Each item In RangeList.CheckedItems
            ' The name is the text before the first tab character.
            rangeNames.Add(item.Split(New Char() {Chr(9)})(0))
        Next
        SelectedRanges(productType) = rangeNames
    End Sub

    Private Sub SaveSelectedStatuses(ByVal productType As String)
        Dim statuses As New List(Of String)
        ' Statuses are stored in lower case and in the order obsolete, current, proposed.
        If ObsoleteOption.Checked Then statuses.Add("obsolete")
        If CurrentOption.Checked Then statuses.Add("current")
        If ProposedOption.Checked Then statuses.Add("proposed")
        SelectedStatuses(productType) = statuses
    End Sub

    ''' <summary>
    ''' A product type with no entry is first filled by rebuilding RangeList for it and copying its
    ''' ticks. The names are then joined, e.g. {"A","B"} gives "A,B", and none gives "".
    ''' </summary>
    Public Function RangeNameFilter(ByVal productType As String) As String
        If SelectedRanges(productType) Is Nothing Then
            PopulateRangeList(productType)
            SaveSelectedRanges(productType)
        End If
        Dim rangeNames As List(Of String) = CType(SelectedRanges.Item(productType), List(Of String))
        If rangeNames Is Nothing Then
            rangeNames = New List(Of String)
        End If
        Dim result As New StringBuilder
        For Each item As String In rangeNames
            If result.Length > 0 Then
                result.Append(",")
            End If
            result.Append(item)
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' A missing entry is taken from the current option buttons whatever the product type. For
    ''' example, Obsolete and Proposed ticked gives "obsolete,proposed".
    ''' </summary>
    Public Function RangeStatusFilter(ByVal productType As String) As String
        If SelectedStatuses(productType) Is Nothing Then
            SaveSelectedStatuses(productType)
        End If
        Dim statuses As List(Of String) = CType(SelectedStatuses.Item(productType), List(Of String))
        If statuses Is Nothing Then
            statuses = New List(Of String)
        End If
        Dim result As New StringBuilder
        For Each item As String In statuses
            If result.Length > 0 Then
                result.Append(",")
            End If
            result.Append(item)
        Next
        Return result.ToString
    End Function

    Friend Sub PopulateLanguageList()
        Dim dataFolder As String = Translator.Default.DataPath
        LanguageList.Items.Clear()
        For Each filename As String In Directory.GetFiles(dataFolder, "*.lng.xml")
            ' For "fr-FR.lng.xml", GetFileNameWithoutExtension gives "fr-FR.lng", and dropping the
            ' last four characters leaves "fr-FR".
            Dim code As String = Path.GetFileNameWithoutExtension(filename)
            code = code.Substring(0, code.Length - 4)
            Dim culture As CultureInfo = CultureInfo.GetCultureInfo(code)
            If culture IsNot Nothing Then
                LanguageList.Items.Add(New TextValuePair(culture.NativeName, culture.Name))
            End If
        Next
        ' With no language files found, the current culture is offered so the list is never empty.
        If LanguageList.Items.Count = 0 Then
            Dim currentCulture As CultureInfo = CultureInfo.CurrentCulture
            LanguageList.Items.Add(New TextValuePair(currentCulture.NativeName, currentCulture.Name))
        End If
        ' Try the exact current culture first, then its parent (e.g. "de" for "de-DE"), then the
        ' language the translator fell back to ("en" for a culture without a file, such as the
        ' invariant one), then the first entry, so an item is always selected.
        ListUtil.ScrollToValue(LanguageList, CultureInfo.CurrentCulture.Name)
        If LanguageList.SelectedIndex = -1 Then
            ListUtil.ScrollToValue(LanguageList, CultureInfo.CurrentCulture.Parent.Name)
        End If
        If LanguageList.SelectedIndex = -1 Then
            ListUtil.ScrollToValue(LanguageList, Translator.Default.Culture.Name)
        End If
        If LanguageList.SelectedIndex = -1 Then
            LanguageList.SelectedIndex = 0
        End If
    End Sub

    Private Sub LanguageList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LanguageList.SelectedIndexChanged

    End Sub

    ' Save the settings into the settings file:
    Private Sub SaveOptions()
        ' Only controls placed directly on a tab page are saved; controls nested inside other
        ' containers on a tab are not.
        Dim options As New StringCollection
        For Each tab As TabPage In TabControl1.TabPages
            For Each ctrl As Control In tab.Controls
                If TypeOf (ctrl) Is CheckBox OrElse TypeOf (ctrl) Is ComboBox Then
                    ' A check box keeps its state as True or False (LoadOptions reads anything but
                    ' "False" as checked), a combo box its text.
                    options.Add(String.Format("{0}={1}", ctrl.Name, If(TypeOf (ctrl) Is CheckBox, CType(ctrl, CheckBox).Checked.ToString(), ctrl.Text)))
                End If
                If TypeOf (ctrl) Is NumericUpDown Then
                    Dim nud As NumericUpDown = CType(ctrl, NumericUpDown)
                    ' Values are written with the invariant culture, e.g. "Width=2.5", to match
                    ' the invariant parse in LoadOptions whatever the UI language.
                    options.Add(String.Format(CultureInfo.InvariantCulture, "{0}={1}", nud.Name, nud.Value))
                End If
            Next
        Next
        My.Settings.OptionsForm = options
    End Sub

    ' Load the settings from the settings file:
    Private Sub LoadOptions()
        Dim options As StringCollection = My.Settings.OptionsForm
        If options IsNot Nothing Then
            Dim optStr As String
            For Each optStr In options
                ' An entry containing more than one "=", such as combo text with an equals sign,
                ' splits into more than two parts and is skipped.
                Dim values() As String = optStr.Split(New Char() {"="c})
                If values.Length = 2 Then
                    ' The search includes nested controls, and a setting is applied only when
                    ' exactly one control has that name.
                    Dim ctrl() As Control = Me.Controls.Find(values(0), True)
                    If ctrl.Length = 1 Then
                        If TypeOf (ctrl(0)) Is NumericUpDown Then
                            Dim nud As NumericUpDown = CType(ctrl(0), NumericUpDown)
                            nud.Value = Decimal.Parse(values(1), CultureInfo.InvariantCulture)
                        ElseIf TypeOf (ctrl(0)) Is CheckBox Then
                            CType(ctrl(0), CheckBox).Checked = (values(1) <> "False")
                        Else
                            ' Any other control, in practice a combo box, gets the saved text.
                            ctrl(0).Text = values(1)
                        End If
                    End If
                End If
            Next
        End If
        ' A combo box still without a selection, because there was no saved setting or its text
        ' matched no item, falls back to its first item.
        For Each tab As TabPage In TabControl1.TabPages
            For Each ctrl As Control In tab.Controls
                If TypeOf (ctrl) Is ComboBox Then
                    Dim cb As ComboBox = CType(ctrl, ComboBox)
                    If cb.SelectedIndex < 0 AndAlso cb.Items.Count > 0 Then
                        cb.SelectedIndex = 0
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Walks the whole control tree recursively.
    ''' </summary>
    Friend Sub UpdateUpDownControls(ByVal container As Control)
        For Each ctrl As Control In container.Controls
            If TypeOf (ctrl) Is NumericUpDown Then
                Dim nud As NumericUpDown = CType(ctrl, NumericUpDown)
                ' The format is "N" plus the decimal places when thousands separators are shown,
                ' otherwise "F". For example, 1234.5 with two places and separators under de-DE
                ' becomes "1.234,50".
                nud.Text = nud.Value.ToString((If(nud.ThousandsSeparator, "N", "F")) & nud.DecimalPlaces.ToString(CultureInfo.CurrentCulture), CultureInfo.CurrentCulture)
            End If
            If TypeOf (ctrl) Is ValueWithUnits Then
                Dim vwu As ValueWithUnits = CType(ctrl, ValueWithUnits)
                ' Assigning the value to itself makes its setter run again under the current
                ' culture.
                vwu.Value = vwu.Value
            End If
            If ctrl.HasChildren Then
                UpdateUpDownControls(ctrl)
            End If
        Next
    End Sub

    Public ReadOnly Property SelectedLanguage() As String
        Get
            ' This assumes an item is selected; PopulateLanguageList always leaves one selected
            ' after it runs.
            Dim item As TextValuePair = CType(LanguageList.Items(LanguageList.SelectedIndex), TextValuePair)
            Return item.Value
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Initialize()
    End Sub

    ' Flag to avoid calling some code during initialization:
    Friend Initialized As Boolean = False

    Private Sub ColourButton_Click(sender As System.Object, e As System.EventArgs) Handles ColourButton.Click
        With ColorDialog1
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ColourButton.BackColor = .Color
                ' The colour is applied to the main form at once; Cancel_Button_Click does not
                ' undo it.
                My.Forms.MainForm.ChangeBackColor(My.Forms.MainForm, .Color)
            End If
        End With
    End Sub

    Private Sub OptionsForm_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

    End Sub
End Class
