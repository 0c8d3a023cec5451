' Provides combo box and list box controls whose items are RENVEVIAListItem objects held in a
' BindingList and bound through DataSource, plus a combo box subclass that paints itself as a
' raised button. Callers fill either control in three steps: BindStart detaches the old data
' source and starts a fresh list, the AFTList helpers add or insert items, and BindEnd binds that
' list so the items appear. The lookup and selection helpers scan Items by Value or by Name and
' report a miss as -1 or an empty string. The custom-draw combo box tracks whether the pointer is
' over it and repaints on mouse and drop-down events to pick the button state.
Imports System.ComponentModel

''' <summary>
''' Draws the whole control as a push button with a drop-down arrow on its right, taking the visual
''' state from the hover flag and DroppedDown.
''' </summary>
Friend Class AFTComboBoxCustomDraw
    Inherits AFTComboBox

    ''' <summary>
    ''' UserPaint sends drawing through OnPaint, and Opaque skips erasing the background, since the
    ''' drawn button covers the whole client area.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        ' DROP DOWN 'Raised' chevron button style
        Me.SetStyle(ControlStyles.UserPaint Or _
                      ControlStyles.Opaque, True)
    End Sub

    ''' <summary>
    ''' Set by mouse enter and hover, and cleared by leave, drop-down and a committed selection;
    ''' OnPaint reads it to choose the Hot state.
    ''' </summary>
    Private Mousedover As Boolean

    ''' <summary>
    ''' Hot wins whenever the pointer is over the control, open or closed; otherwise an open list
    ''' draws Pressed and a closed one Normal.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' Any drawing exception is swallowed here, so the base OnPaint below still runs.
        Try
            If Me.DroppedDown Then

                If Mousedover Then

                    ' The button rectangle grows by 1 pixel on every side, so its border falls
                    ' just outside the client area; for a 120 by 21 client area it is drawn at
                    ' (-1,-1) with size 122 by 23.
                    ButtonRenderer.DrawButton(e.Graphics, New Rectangle(Me.ClientRectangle.X - 1, Me.ClientRectangle.Y - 1, Me.ClientRectangle.Width + 2, Me.ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Hot)

                    ' The arrow fills the rightmost 18 pixels, so with a client width of 120 it
                    ' spans x 102 to 119 at full height.
                    ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(Me.ClientRectangle.Width - 18, Me.ClientRectangle.Y, 18, Me.ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Hot)

                Else

                    ButtonRenderer.DrawButton(e.Graphics, New Rectangle(Me.ClientRectangle.X - 1, Me.ClientRectangle.Y - 1, Me.ClientRectangle.Width + 2, Me.ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Pressed)

                    ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(Me.ClientRectangle.Width - 18, Me.ClientRectangle.Y, 18, Me.ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Pressed)

                End If

            Else
                If Mousedover Then

                    ButtonRenderer.DrawButton(e.Graphics, New Rectangle(Me.ClientRectangle.X - 1, Me.ClientRectangle.Y - 1, Me.ClientRectangle.Width + 2, Me.ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Hot)

                    ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(Me.ClientRectangle.Width - 18, Me.ClientRectangle.Y, 18, Me.ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Hot)

                Else

                    ButtonRenderer.DrawButton(e.Graphics, New Rectangle(Me.ClientRectangle.X - 1, Me.ClientRectangle.Y - 1, Me.ClientRectangle.Width + 2, Me.ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Normal)

                    ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(Me.ClientRectangle.Width - 18, Me.ClientRectangle.Y, 18, Me.ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Normal)

                End If
            End If

        Catch ex As Exception
        End Try
        MyBase.OnPaint(e)
    End Sub

#Region "    Mouse Events"
    Protected Overrides Sub OnMouseHover(ByVal e As System.EventArgs)
        ' Hover and enter both set the flag, and Invalidate queues the repaint that shows the Hot
        ' state.
        Mousedover = True

        Me.Invalidate()

        MyBase.OnMouseHover(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        Mousedover = True

        Me.Invalidate()

        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)

        Mousedover = False

        Me.Invalidate()

        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnDropDown(ByVal e As System.EventArgs)

        ' Clearing the flag on drop-down makes the open list draw Pressed rather than Hot, even
        ' though the pointer is still over the control.
        Mousedover = False

        Me.Invalidate()

        MyBase.OnDropDown(e)
    End Sub

    Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As System.EventArgs)

        ' After a choice is committed the button returns to Normal until the next enter or hover
        ' event sets the flag again.
        Mousedover = False

        Me.Invalidate()

        MyBase.OnSelectionChangeCommitted(e)

    End Sub
#End Region

End Class
''' <summary>
''' Items are RENVEVIAListItem objects bound through a BindingList, shown by Name and keyed by Value.
''' Fill it with BindStart, then the adds, then BindEnd.
''' </summary>
Friend Class AFTComboBox
    Inherits ComboBox
    Implements AFTListControl

    Private mAFTDefaultValue As Integer
    Private mAFTDefaultNAme As String


    ''' <summary>
    ''' Starts empty, but BindStart replaces it with a new list, so any reference taken before a
    ''' BindStart still points at the old list.
    ''' </summary>
    Private mAFTList As BindingList(Of RENVEVIAListItem) = New BindingList(Of RENVEVIAListItem)
    ''' <summary>
    ''' Becomes True on the first BindStart and never goes back to False; the AFTList getter checks
    ''' it.
    ''' </summary>
    Private BindStarted As Boolean = False
    ''' <summary>
    ''' Attaching the list is what makes the items added since BindStart appear; because BindStart
    ''' already set DisplayMember and ValueMember, the control shows Name and returns Value.
    ''' </summary>
    Friend Sub BindEnd() Implements AFTListControl.BindEnd
        Me.DataSource = mAFTList
    End Sub
    Friend Sub BindStart() Implements AFTListControl.BindStart
        ' The control drops its old data source first, so it shows no items until BindEnd binds
        ' the new list.
        Me.DataSource = Nothing
        mAFTList = New BindingList(Of RENVEVIAListItem)
        mAFTList.AllowNew = True
        mAFTList.AllowRemove = True
        mAFTList.RaiseListChangedEvents = True
        mAFTList.AllowEdit = True
        Me.FormattingEnabled = True
        Me.DisplayMember = "Name"
        Me.ValueMember = "Value"
        BindStarted = True
        ' Lets the drop-down keep its set height instead of snapping to a whole number of items.
        Me.IntegralHeight = False
    End Sub
    ''' <summary>
    ''' Builds one item per enum member, pairing each name with its numeric value by position; an
    ''' enum with A = 1 and B = 5 gives ("A", 1) and ("B", 5).
    ''' </summary>
    Friend Sub BindEnum(ByVal enumType As Type)
        Dim enumValues() As String = [Enum].GetNames(enumType)
        Dim enumCodes As Array = [Enum].GetValues(enumType)
        Dim i As Integer

        Me.BindStart()
        For i = 0 To enumValues.Length - 1
            ' CInt throws OverflowException for any enum value outside the Integer range.
            Me.AFTList.Add(New RENVEVIAListItem(enumValues(i), CInt(enumCodes.GetValue(i))))
        Next i
        Me.BindEnd()
    End Sub

    <System.ComponentModel.Browsable(False)>
    Friend ReadOnly Property AFTList() As BindingList(Of RENVEVIAListItem)
        Get
            ' BindStart must have run before the list is used; otherwise execution hits the Stop
            ' statement.
            If BindStarted = False Then Stop
            Return mAFTList
        End Get

    End Property

    'Call this method instead of Me.Items.Add().
    Friend Sub AFTListAdd(ByVal Name As String, ByVal value As Integer)
        ' After BindEnd the list is bound, and its ListChanged events update the control as items
        ' are added.
        AFTList.Add(New RENVEVIAListItem(Name, value))
    End Sub
    Friend Sub AFTListInsert(ByVal LineNum As Integer, ByVal Name As String, ByVal value As Integer)
        ' LineNum must be from 0 to the current count; otherwise BindingList.Insert throws
        ' ArgumentOutOfRangeException.
        AFTList.Insert(LineNum, New RENVEVIAListItem(Name, value))
    End Sub

    'Call this method instead of Me.Items.IndexOf().
    Public Function AFTListGetIndex(ByVal value As Integer) As Integer
        ' Scans the control's Items, which mirror the bound list after BindEnd; the first match
        ' wins, and a miss returns -1.
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If CType(Items(i), RENVEVIAListItem).Value = value Then
                Return i
            End If
        Next
        Return -1
    End Function
    Public Function AFTListGetIndex(ByVal name As String) As Integer
        Dim i As Integer
        For i = 0 To Items.Count - 1
            ' This name match is exact and case-sensitive, unlike AFTListGetValue, which
            ' normalises both sides.
            If CType(Items(i), RENVEVIAListItem).Name = name Then
                Return i
            End If
        Next
        Return -1
    End Function
    Public Function AFTListGetValue(ByVal name As String) As Integer
        Dim i As Integer
        For i = 0 To Items.Count - 1
            ' Both names go through ToUpperAFT and Trim before comparing, so leading and trailing
            ' spaces never prevent a match.
            If ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim = ToUpperAFT(name).Trim Then
                Return CType(Items(i), RENVEVIAListItem).Value
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' An unmatched name selects the first item (unless SelectFirstIfNotFound is False), and an
    ''' empty list leaves the selection as it is.
    ''' </summary>
    Friend Sub AFTListSetSelectedItem(ByVal name As String, Optional ByVal SelectFirstIfNotFound As Boolean = True)
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If ToUpperAFT(name).Trim = ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim Then
                Me.SelectedItem = Items(i)
                Return
            End If
        Next
        ' An empty list is skipped here, because Items(0) would throw.
        If SelectFirstIfNotFound AndAlso Items.Count > 0 Then Me.SelectedItem = Items(0)
    End Sub
    Friend Sub AFTListSetSelectedItem(ByVal value As Integer)
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If value = CType(Items(i), RENVEVIAListItem).Value Then
                Me.SelectedItem = Items(i)
                Return
            End If
        Next
        ' This overload always falls back to the first item, with no option to leave the selection
        ' unchanged.
        If Items.Count > 0 Then Me.SelectedItem = Items(0)
    End Sub

    'Call this method instead of Me.SeletedItem.Name.
    Public Function AFTListSelectedNameText() As String
        Try
            ' The Catch also returns an empty string when the selected item is not an RENVEVIAListItem.
            If Me.SelectedIndex < 0 Then
                Return ""
            End If
            Return CType(Me.SelectedItem, RENVEVIAListItem).Name.Trim
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function AFTListSelectedValue() As Integer
        Try
            ' No selection gives -1, as does an item that is not an RENVEVIAListItem, through the
            ' Catch.
            If Me.SelectedIndex < 0 Then
                Return -1
            End If
            Return CType(Me.SelectedItem, RENVEVIAListItem).Value
        Catch ex As Exception
            Return -1
        End Try
    End Function
End Class
''' <summary>
''' Applies the same BindStart, add, BindEnd pattern to a list box, and adds name-only items stored
''' with Value -1, lookups by index, renaming, checks on multiple selections, and removal of the
''' selected items.
''' </summary>
Friend Class AFTListBox
    Inherits ListBox
    Implements AFTListControl

    Private mAFTDefaultValue As Integer
    Private mAFTDefaultNAme As String
    Private mAFTList As BindingList(Of RENVEVIAListItem) = New BindingList(Of RENVEVIAListItem)
    Private BindStarted As Boolean = False
    Friend Sub BindEnd() Implements AFTListControl.BindEnd
        Me.DataSource = mAFTList
    End Sub
    Friend Sub BindStart() Implements AFTListControl.BindStart
        Me.DataSource = Nothing
        mAFTList = New BindingList(Of RENVEVIAListItem)
        mAFTList.AllowNew = True
        mAFTList.AllowRemove = True
        mAFTList.RaiseListChangedEvents = True
        mAFTList.AllowEdit = True
        Me.FormattingEnabled = True
        Me.DisplayMember = "Name"
        Me.ValueMember = "Value"
        BindStarted = True
    End Sub
    Friend Sub BindEnum(ByVal enumType As Type)
        Dim enumValues() As String = [Enum].GetNames(enumType)
        Dim enumCodes As Array = [Enum].GetValues(enumType)
        Dim i As Integer

        Me.BindStart()
        For i = 0 To enumValues.Length - 1
            Me.AFTList.Add(New RENVEVIAListItem(enumValues(i), CInt(enumCodes.GetValue(i))))
        Next i
        Me.BindEnd()
    End Sub

    <System.ComponentModel.Browsable(False)>
    Friend ReadOnly Property AFTList() As BindingList(Of RENVEVIAListItem)
        Get
            If BindStarted = False Then Stop
            Return mAFTList
        End Get
    End Property

    'check list if this item exists
    Public Function AFTListcontains(Name As String, value As Integer) As Boolean
        ' An item matches only when both its Name and its Value match; the name check is
        ' case-sensitive.
        For Each i As RENVEVIAListItem In AFTList
            If i.Name = Name And i.Value = value Then Return True
        Next
        Return False
    End Function
    Public Function AFTListcontains(Name As String) As Boolean
        For Each i As RENVEVIAListItem In AFTList
            ' Only items stored with Value -1, as the name-only add and insert overloads create
            ' them, can match.
            If i.Name = Name And i.Value = -1 Then Return True
        Next
        Return False
    End Function

    'Call this method instead of Me.Items.Add().
    Friend Sub AFTListAdd(ByVal Name As String, ByVal value As Integer)
        AFTList.Add(New RENVEVIAListItem(Name, value))
    End Sub
    Friend Sub AFTListAdd(ByVal Name As String)
        If AFTList IsNot Nothing Then
            ' Name-only items get -1 as their Value, which the name-only AFTListcontains relies
            ' on.
            AFTList.Add(New RENVEVIAListItem(Name, -1))
        End If
    End Sub
    Friend Sub AFTListInsert(ByVal LineNum As Integer, ByVal Name As String, ByVal value As Integer)
        AFTList.Insert(LineNum, New RENVEVIAListItem(Name, value))
        ' ResetBindings makes the bound list box re-read the whole list after the insert; the
        ' combo box version does not do this.
        AFTList.ResetBindings()
    End Sub
    Friend Sub AFTListInsert(ByVal LineNum As Integer, ByVal Name As String)
        AFTList.Insert(LineNum, New RENVEVIAListItem(Name, -1))
        AFTList.ResetBindings()
    End Sub

    'Call this method instead of Me.Items.IndexOf().
    Public Function AFTListGetIndex(ByVal value As Integer) As Integer
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If CType(Items(i), RENVEVIAListItem).Value = value Then
                Return i
            End If
        Next
        Return -1
    End Function
    Public Function AFTListGetIndex(ByVal name As String) As Integer
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If CType(Items(i), RENVEVIAListItem).Name = name Then
                Return i
            End If
        Next
        Return -1
    End Function
    Public Function AFTListGetValue(ByVal name As String) As Integer
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim = ToUpperAFT(name).Trim Then
                Return CType(Items(i), RENVEVIAListItem).Value
            End If
        Next
        Return -1
    End Function
    Public Function AFTListGetValueByIndex(ByVal Index As Integer) As Integer
        Try
            ' An index outside 0 to Count - 1 returns -1 without touching Items.
            If Index >= 0 And Index <= Items.Count - 1 Then
                Return CType(Items(Index), RENVEVIAListItem).Value
            End If
        Catch ex As Exception
        End Try
        Return -1
    End Function
    ''' <summary>
    ''' Returns False for an out-of-range index; neither ByRef argument is changed.
    ''' </summary>
    Public Function AFTListChangeNameText(ByRef ItemIndex As Integer, ByRef NewNameString As String) As Boolean
        Try
            If ItemIndex >= 0 And ItemIndex <= Items.Count - 1 Then
                CType(Items(ItemIndex), RENVEVIAListItem).Name = NewNameString
                ' Changing Name alone raises no list event, so ResetItem tells the bound control
                ' that this row changed and its text must be redrawn.
                AFTList.ResetItem(ItemIndex)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unlike the combo box version, each non-matching item before the match selects Items(0) along
    ''' the way. The selection ends on the match, or on Items(0) if there is none; an empty list
    ''' changes nothing. With SelectFirstIfNotFound False an unmatched name leaves the selection.
    ''' </summary>
    Friend Sub AFTListSetSelectedItem(ByVal name As String, Optional ByVal SelectFirstIfNotFound As Boolean = True)
        Dim i As Integer
        For i = 0 To Items.Count - 1
            If ToUpperAFT(name).Trim = ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim Then
                Me.SelectedItem = Items(i)
                Exit Sub
            ElseIf SelectFirstIfNotFound Then
                Me.SelectedItem = Items(0)
            End If
        Next
    End Sub
    Friend Sub AFTListSetSelectedItem(ByVal value As Integer, Optional ByVal SelectFirstIfNotFound As Boolean = True)
        Dim i As Integer

        For i = 0 To Items.Count - 1
            If value = CType(Items(i), RENVEVIAListItem).Value Then
                Me.SelectedItem = Items(i)
                Exit Sub
            ElseIf SelectFirstIfNotFound Then
                Me.SelectedItem = Items(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Scans only the selected items, so it works with multi-select lists and returns False when
    ''' nothing is selected.
    ''' </summary>
    Public Function AFTListItemDataIsSelected(ByRef Item1 As Integer) As Boolean
        Dim i As Integer

        For i = 0 To SelectedItems.Count - 1
            If CType(SelectedItems(i), RENVEVIAListItem).Value = Item1 Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function AFTListItemDataIsSelected(ByRef NewText As String) As Boolean
        Dim i As Integer
        Dim selected As Boolean = False

        For i = 0 To SelectedItems.Count - 1
            ' The comparison is exact and case-sensitive, with no trimming.
            If CType(SelectedItems(i), RENVEVIAListItem).Name = NewText Then
                selected = True
                Exit For
            End If
        Next
        Return selected
    End Function
    Friend Property SelectedIndexLast() As Integer

    'Call this method instead of Me.SeletedItem.Name.
    Public Function AFTListSelectedNameText() As String
        Try
            ' Nothing selected makes the cast yield Nothing, and the NullReferenceException from
            ' .Name falls into the Catch, which returns "".
            Return CType(Me.SelectedItem, RENVEVIAListItem).Name.Trim
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function AFTListSelectedValue() As Integer
        Try
            Return CType(Me.SelectedItem, RENVEVIAListItem).Value
        Catch ex As Exception
            ' A failure returns 0 here, while the combo box version returns -1.
            Return 0
        End Try
    End Function

    'delete selected items from list
    Friend Sub AFTDeleteSelectedItems()
        If Me.SelectedIndices.Count > 0 Then
            ' The selected items are copied first, because each Remove on the bound list updates
            ' SelectedItems, and that collection would otherwise change while it is being
            ' enumerated.
            Dim SelectedList As New List(Of RENVEVIAListItem)
            For Each selected As RENVEVIAListItem In Me.SelectedItems
                SelectedList.Add(selected)
            Next
            For Each selected As RENVEVIAListItem In SelectedList
                Me.AFTList.Remove(selected)
            Next
        End If
    End Sub

End Class


#Region " End Namespace "
#End Region
