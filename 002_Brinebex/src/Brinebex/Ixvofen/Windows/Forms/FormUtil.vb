' Keeps window placement in the FormStates setting, keyed by form name, and offers helpers for
' finding controls and tool-strip items, filling most-recently-used path lists into menus and
' getting the control that holds keyboard focus. SaveFormState writes one line per form as
' name;location;size;window state. LoadFormState reads the location and size back through
' ParsePoint and ParseSize. SaveFormStates walks the open forms, and the settings are only changed
' in memory here. Both MRU helpers give each entry its full text as name and tooltip and a
' numbered, compacted caption.
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Namespace Brinebex.Ixvofen.Windows.Forms
Public Class FormUtil

    ''' <summary>
    ''' Stores each form in Application.OpenForms through SaveFormState, so every open form ends up
    ''' with exactly one line in the setting.
    ''' </summary>
    Public Shared Sub SaveFormStates()
        For Each form As Form In Application.OpenForms
            SaveFormState(form)
        Next
    End Sub

    Public Shared Sub SaveFormState(ByVal form As Form)
        Dim state As String

        ' A maximized or minimized form reports its current bounds, so RestoreBounds is stored
        ' instead. A normal form named Main at 10,20 sized 800x600 gives
        ' Main;{X=10,Y=20};{Width=800,Height=600};Normal.
        If form.WindowState = FormWindowState.Normal Then
            state = String.Format("{0};{1};{2};{3}", form.Name, form.Location.ToString, form.Size.ToString, form.WindowState)
        Else
            state = String.Format("{0};{1};{2};{3}", form.Name, form.RestoreBounds.Location.ToString, form.RestoreBounds.Size.ToString, form.WindowState)
        End If

        If Not Global.My.Settings.FormStates Is Nothing Then
            For n As Integer = 0 To Global.My.Settings.FormStates.Count - 1
                ' The trailing semicolon keeps Main from matching a line for MainEx, and an
                ' existing line is replaced in place.
                If Global.My.Settings.FormStates(n).StartsWith(form.Name + ";") Then
                    Global.My.Settings.FormStates(n) = state
                    Exit Sub
                End If
            Next
        End If

        ' The setting is Nothing until the first save, so the collection is created on demand
        ' here.
        If Global.My.Settings.FormStates Is Nothing Then
            Global.My.Settings.FormStates = New Specialized.StringCollection()
        End If

        Global.My.Settings.FormStates.Add(state)
    End Sub


    ''' <summary>
    ''' GetFocus returns the handle of the window with keyboard focus on the calling thread's queue,
    ''' or zero when none has it.
    ''' </summary>
    Protected Declare Unicode Function GetFocus Lib "User32.DLL" () As IntPtr

    Public Shared Sub LoadFormState(ByVal form As Form)
        Dim l As String = String.Empty
        If Not Global.My.Settings.FormStates Is Nothing Then
            ' The loop does not stop at a match, so if several lines share the prefix the last one
            ' wins.
            For Each s As String In Global.My.Settings.FormStates
                If s.StartsWith(form.Name + ";") Then
                    l = s
                End If
            Next
        End If

        Dim state() As String

        If Not String.IsNullOrEmpty(l) Then
            ' A malformed line is swallowed, so the form keeps its designer placement or whatever
            ' was applied before the failure. The stored window state field is not read, and the
            ' form is set to Normal.
            Try
                state = l.Split(";")

                form.Location = ParsePoint(state(1))
                form.Size = ParseSize(state(2))
                form.WindowState = FormWindowState.Normal
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Shared Function ParsePoint(ByVal point As String) As Point
        ' The pattern reads the ToString form of a Point, so {X=10,Y=20} gives groups 10 and 20. A
        ' string that does not match surfaces as an ArgumentException, which LoadFormState
        ' catches.
        Dim matches As MatchCollection = Regex.Matches(point, "{.*=(\d+),.*=(\d+)}")
        Try
            Return New Point(CType(matches.Item(0).Groups.Item(1).Value, Integer), _
                             CType(matches.Item(0).Groups.Item(2).Value, Integer))
        Catch ex As Exception
            Throw New ArgumentException("TextParseFailedFormat", New InvalidCastException())
        End Try
    End Function

    Public Shared Function ParseSize(ByVal size As String) As Size
        ' Same pattern as ParsePoint, applied to the Size form, so {Width=800,Height=600} gives
        ' 800 and 600.
        Dim matches As MatchCollection = Regex.Matches(size, "{.*=(\d+),.*=(\d+)}")
        Try
            Return New Size(CType(matches.Item(0).Groups.Item(1).Value, Integer), _
                            CType(matches.Item(0).Groups.Item(2).Value, Integer))
        Catch ex As Exception
            Throw New ArgumentException("TextParseFailedFormat", New InvalidCastException())
        End Try
    End Function

    Public Shared Function FindControl(ByVal container As Control, ByVal controlName As String) As Control
        ' With searchAllChildren set to True, nested containers are searched too, and the first
        ' control found is returned.
        Dim controls() As Control = container.Controls.Find(controlName, True)
        If controls.Length > 0 Then
            Return controls(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Names are compared case-insensitively. For a plain control the search recurses through its
    ''' child controls, so a tool strip inside panels is reached from the form.
    ''' </summary>
    Public Shared Function FindToolStripItem(ByVal container As Object, ByVal controlName As String) As ToolStripItem
        If TypeOf container Is ToolStrip Then
            For Each item As ToolStripItem In DirectCast(container, ToolStrip).Items
                If String.Compare(item.Name, controlName, True) = 0 Then
                    Return item
                Else
                    Dim found As ToolStripItem = FindToolStripItem(item, controlName)
                    If Not found Is Nothing Then
                        Return found
                    End If
                End If
            Next
        ElseIf TypeOf container Is Control Then
            For Each item As Control In DirectCast(container, Control).Controls
                Dim found As ToolStripItem = FindToolStripItem(item, controlName)
                If Not found Is Nothing Then
                    Return found
                End If
            Next
        End If

        Return Nothing
    End Function

    Public Shared Sub AddMruToMenu(ByVal mruList As IList, ByVal menuItem As ToolStripMenuItem, ByVal onClick As EventHandler, _
        Optional ByVal mruWidth As Integer = 50)
        ' The submenu is rebuilt from scratch. For entry 0 holding a path, the caption becomes "1
        ' " followed by PathUtil.CompactPath of that path with mruWidth, while the full path stays
        ' as name and tooltip.
        menuItem.DropDownItems.Clear()

        For n As Integer = 0 To mruList.Count - 1
            Dim item As New ToolStripMenuItem(mruList.Item(n).ToString(), Nothing, onClick, mruList.Item(n).ToString())
            item.ToolTipText = item.Text
            item.Text = n + 1 & " " & PathUtil.CompactPath(item.Text, mruWidth)
            menuItem.DropDownItems.Add(item)
        Next
        ' An empty list hides the parent item rather than showing an empty submenu.
        menuItem.Available = mruList.Count > 0
    End Sub

    Public Shared Sub AddMruToMenu(ByVal mruList As System.Collections.IList, _
    ByVal menuItem1 As ToolStripItem, ByVal menuItem2 As ToolStripItem, _
    ByVal onClick As EventHandler, Optional ByVal mruWidth As Integer = 50)

        ' The entries go between two marker items. The markers must share one owner menu, so the
        ' index range between them is meaningful.
        Dim parent As ToolStripMenuItem = menuItem1.OwnerItem
        Dim parent2 As ToolStripMenuItem = menuItem2.OwnerItem
        If Not parent Is parent2 Then
            Throw New ArgumentException("menuItem1 and menuItem2 must be children of the same parent menuItem")
        End If

        ' This holds the end marker's index, so the old entries sit at start+1 through count-1.
        Dim start As Integer = parent.DropDownItems.IndexOf(menuItem1)
        Dim count As Integer = parent.DropDownItems.IndexOf(menuItem2)

        ' delete old mru items
        For n As Integer = start + 1 To count - 1
            ' The slot right after the start marker is checked each time, because each removal
            ' shifts the next item into it. Only items with a tooltip, as MRU entries have, are
            ' removed.
            If parent.DropDownItems.Item(start + 1).ToolTipText <> "" Then
                parent.DropDownItems.RemoveAt(start + 1)
            End If
        Next

        ' add new items
        If Not mruList Is Nothing Then
            ' Each entry is inserted at start+1 in reverse order, which leaves the list in order.
            ' For A,B,C the inserts go C, then B, then A, giving A,B,C after the start marker.
            For n As Integer = mruList.Count - 1 To 0 Step -1
                Dim item As New ToolStripMenuItem(mruList.Item(n).ToString(), Nothing, onClick, mruList.Item(n).ToString())
                item.ToolTipText = item.Text
                item.Text = n + 1 & " " & PathUtil.CompactPath(item.Text, mruWidth)
                item.Visible = True
                parent.DropDownItems.Insert(start + 1, item)
            Next
        End If

        ' set the visible state of the end separator

        count = parent.DropDownItems.IndexOf(menuItem2)
        ' With separators as both markers, the end separator shows unless nothing lies between
        ' them. When one item lies between and it is a menu item without a submenu, it is hidden
        ' too.
        If TypeOf (menuItem1) Is ToolStripSeparator AndAlso TypeOf (menuItem2) Is ToolStripSeparator Then
            menuItem2.Available = True
            If start = count - 1 Then
                menuItem2.Available = False
            ElseIf start = count - 2 Then
                ' could be another separator
                Dim sep As ToolStripItem = parent.DropDownItems.Item(start + 1)
                If (TypeOf (sep) Is ToolStripMenuItem) AndAlso DirectCast(sep, ToolStripMenuItem).DropDownItems.Count = 0 Then
                    menuItem2.Available = False
                End If
            End If
        End If
    End Sub

    Public Shared Function GetFocusControl() As Control
        Dim ctrl As Control = Nothing

        Dim p1 As IntPtr = GetFocus()
        Dim p2 As IntPtr = IntPtr.Zero
        If Not p2.Equals(p1) Then
            ' Control.FromHandle returns Nothing when no control of this process owns the focused
            ' handle.
            ctrl = Control.FromHandle(p1)
        End If

        Return ctrl
    End Function
End Class
End Namespace
