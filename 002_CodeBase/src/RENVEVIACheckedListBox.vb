Imports System.ComponentModel

' This is the RENVEVIA version of the CheckListBox.  This class manages the binding of the CheckListBox.  Before you can add any data
' to any of the classes RENVEVIA_* data MUST be bound.  If not bound problems may arise.


''' <summary>
''' This class Manages the RENVEVIACheckedListBox
''' </summary>
''' <remarks></remarks>
Friend Class RENVEVIACheckedListBox
    Inherits CheckedListBox
    Implements AFTListControl

#Region "Properties and Member Variables for RENVEVIA List Functionality"
    Private mRENVEVIADefaultValue As Integer
    Private mRENVEVIADefaultNAme As String
    Private mRENVEVIAList As New BindingList(Of RENVEVIAListItem)
    Private BindStarted As Boolean = False
    Friend Sub BindEnd() Implements AFTListControl.BindEnd
        ' Call this after the items are added. Until then the control shows nothing, because
        ' BindStart cleared DataSource.
        DataSource = mRENVEVIAList
    End Sub

    Friend Sub BindStart() Implements AFTListControl.BindStart
        ' The data source is detached first so the control lets go of the old list before it is
        ' replaced. Nothing is bound again until BindEnd.
        DataSource = Nothing
        mRENVEVIAList = New BindingList(Of RENVEVIAListItem)
        mRENVEVIAList.AllowNew = True
        mRENVEVIAList.AllowRemove = True
        mRENVEVIAList.RaiseListChangedEvents = True
        mRENVEVIAList.AllowEdit = True
        FormattingEnabled = True
        ' These strings must match the Name and Value properties of RENVEVIAListItem, because the
        ' control looks them up by name.
        DisplayMember = "Name"
        ValueMember = "Value"
        BindStarted = True
    End Sub
    ''' <summary>
    ''' this method will bind the control to an Enumerated Type.
    ''' Each enumeration type is paired with its Name ( using GetNames() )
    ''' Each Name and Value is added to the ListBox
    ''' </summary>
    ''' <param name="enumType"></param>
    ''' <remarks></remarks>
    Friend Sub BindEnum(ByVal enumType As Type)
        ' GetNames and GetValues return in the same order, so position i pairs each name with its
        ' own value. Names that share a value give one item per name.
        Dim enumNames() As String = System.Enum.GetNames(enumType)
        Dim enumValues = System.Enum.GetValues(enumType)

        BindStart()
        For i As Integer = 0 To enumNames.Length - 1
            ' Every value of the enum must fit in an Integer for this conversion.
            RENVEVIAList.Add(New RENVEVIAListItem(enumNames(i), CType(enumValues.GetValue(i), Integer)))
        Next
        BindEnd()
    End Sub
    ''' <summary>
    ''' the bound list of items.  Breaks into the debugger if used before BindStart.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Browsable(False)> Friend ReadOnly Property RENVEVIAList() As BindingList(Of RENVEVIAListItem)
        Get
            ' After the break the getter still returns the list. Before BindStart that is the
            ' empty list created with the field, and it is not bound to the control.
            If BindStarted = False Then
                Debugger.Break()
            End If
            Return mRENVEVIAList
        End Get
    End Property
    ''' <summary>
    ''' adds an item to the bound list
    ''' </summary>
    ''' <param name="Name">The name of the item</param>
    ''' <param name="value">the value to be stored</param>
    ''' <remarks></remarks>
    Friend Sub RENVEVIAListAdd(ByVal Name As String, ByVal value As Integer)
        RENVEVIAList.Add(New RENVEVIAListItem(Name, value))
    End Sub
    ''' <summary>
    ''' adds, and inserts the item at LineNum
    ''' </summary>
    ''' <param name="LineNum">Line to add at.  Any List Item after this line will be pushed down</param>
    ''' <param name="Name">Line's name  [ if it needs it after insert ]</param>
    ''' <param name="value">Line's value [ if it needs it after insert ]</param>
    ''' <remarks></remarks>
    Friend Sub RENVEVIAListInsert(ByVal LineNum As Integer, ByVal Name As String, ByVal value As Integer)
        RENVEVIAList.Insert(LineNum, New RENVEVIAListItem(Name, value))
    End Sub
    ''' <summary>
    ''' scans the list for the first instance of the item's value, returns the index.
    ''' </summary>
    ''' <param name="value">the value to look for</param>
    ''' <returns>The index where the value was found or -1</returns>
    ''' <remarks></remarks>
    Function RENVEVIAListGetIndex(ByVal value As Integer) As Integer
        ' This searches the control's Items and casts each entry, so an entry that is not an
        ' RENVEVIAListItem throws. The first match wins, and later duplicates are never found.
        For i As Integer = 0 To Items.Count - 1
            If CType(Items(i), RENVEVIAListItem).Value = value Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' starting at the beginning of the list, it will find an exact match of <paramref name="name"/> 
    ''' in RENVEVIAList.Items and return the index where the first instance of the name was found.
    ''' </summary>
    ''' <param name="name">the item to search for</param>
    ''' <returns>the index where the first instance of the name was found.</returns>
    ''' <remarks></remarks>
    Function RENVEVIAListGetIndex(ByVal name As String) As Integer
        ' The comparison is exact and case-sensitive with no trimming, unlike the lookups that
        ' fold case. It returns -1 when the name is absent.
        For i As Integer = 0 To Items.Count - 1
            If CType(Items(i), RENVEVIAListItem).Name = name Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' starting at the beginning of the list, it will find a case-insensitive match of <paramref name="name"/> 
    ''' in RENVEVIAList.Items and return the value at the index where the first instance of the name was found.
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function RENVEVIAListGetValue(ByVal name As String) As Integer
        For i As Integer = 0 To Items.Count - 1
            ' Both names pass through ToUpperAFT and are trimmed, so surrounding spaces never
            ' block a match. A miss returns -1, which cannot be told apart from an item whose
            ' Value is -1.
            If ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim = (ToUpperAFT(name).Trim) Then
                Return CType(Items(i), RENVEVIAListItem).Value
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Sets the selected item to the first instance of <paramref name="name"/> case-insensitive.
    ''' </summary>
    ''' <param name="name"></param>
    ''' <remarks></remarks>
    Friend Sub RENVEVIAListSetSelectedItem(ByVal name As String)
        ' The else branch reselects the first item on every non-matching pass, and a later match
        ' overrides it. So with no match the first item ends up selected, while an empty list
        ' leaves the selection unchanged.
        For i As Integer = 0 To Items.Count - 1
            If ToUpperAFT(name).Trim = ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim Then
                SelectedItem = Items(i)
                Exit For
            Else
                SelectedItem = Items(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the selected item to the first instance of <paramref name="value"/> 
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Friend Sub RENVEVIAListSetSelectedItem(ByVal value As Integer)
        ' This follows the same rule as the name overload: no match selects the first item, an
        ' empty list changes nothing, and only the first matching value counts.
        For i As Integer = 0 To Items.Count - 1
            If value = CType(Items(i), RENVEVIAListItem).Value Then
                SelectedItem = Items(i)
                Exit For
            Else
                SelectedItem = Items(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the checked status of the first instance of <paramref name="name"/> case-insensitive.
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="checked"></param>
    ''' <remarks></remarks>
    Friend Sub RENVEVIAListSetCheckedItem(ByVal name As String, ByVal checked As Boolean)
        ' Only the first matching item changes. A name that is not found leaves every check state
        ' as it was.
        For i As Integer = 0 To Items.Count - 1
            If ToUpperAFT(name).Trim = ToUpperAFT(CType(Items(i), RENVEVIAListItem).Name).Trim Then
                SetItemChecked(i, checked)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the checked status of the first instance of <paramref name="value"/> 
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Friend Sub RENVEVIAListSetCheckedItem(ByVal value As Integer, ByVal checked As Boolean)
        For i As Integer = 0 To Items.Count - 1
            If value = CType(Items(i), RENVEVIAListItem).Value Then
                SetItemChecked(i, checked)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Will return true if the item requested is selected.
    ''' </summary>
    ''' <param name="Item1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function RENVEVIAListItemDataIsSelected(ByRef Item1 As Integer) As Boolean
        ' Only selected items are searched, so an item with this value that is present but
        ' unselected gives False.
        For i As Integer = 0 To SelectedItems.Count - 1
            If CType(SelectedItems.Item(i), RENVEVIAListItem).Value = Item1 Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Will return true if the item requested is checked.
    ''' </summary>
    ''' <param name="Item1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function RENVEVIAListItemDataIsChecked(ByRef Item1 As Integer) As Boolean
        Dim n As Object
        For Each n In CheckedItems
            If CType(n, RENVEVIAListItem).Value = Item1 Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Will return true if the item requested is checked.
    ''' </summary>
    ''' <param name="ItemText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function RENVEVIAListItemDataIsChecked(ByRef ItemText As String) As Boolean
        Dim n As Object
        For Each n In CheckedItems
            ' ToString returns the raw stored name, so this match is exact and case-sensitive,
            ' with none of the trimming or case folding used by the name lookups.
            If CType(n, RENVEVIAListItem).ToString = ItemText Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' returns or sets the Last Selected index.  Used in SelectedIndexChanged to allow undo of invalid entries ( or used as a marker )
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property SelectedIndexLast() As Integer
        Get
            ' Nothing in this class updates this value, so it stays 0 until a caller sets it.
            Return _SelectedIndexLast
        End Get
        Set(ByVal Value As Integer)
            _SelectedIndexLast = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the Name of the selected item, or empty string if there's an error.
    ''' </summary>
    ''' <returns>the name of the selected item</returns>
    ''' <remarks></remarks>
    Function RENVEVIAListSelectedNameText() As String
        Try
            ' With no selection the cast gives Nothing and reading Name throws, which the catch
            ' turns into "".
            Return CType(SelectedItem, RENVEVIAListItem).Name.Trim
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the value of the selected item, or 0 if there's an error.
    ''' </summary>
    ''' <returns>the selected item's value</returns>
    ''' <remarks></remarks>
    Function RENVEVIAListSelectedValue() As Integer
        Try
            ' No selection also lands here. The 0 returned is the same as an item whose Value is
            ' 0, the ignore marker.
            Return CType(SelectedItem, RENVEVIAListItem).Value
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' call this method to delete the selected items (from highest to lowest)
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RENVEVIADeleteSelectedItems()
        If SelectedIndices.Count > 0 Then
            ' The indices are copied out first because every RemoveAt changes the live
            ' SelectedIndices collection.
            Dim y(SelectedIndices.Count - 1) As Integer
            SelectedIndices.CopyTo(y, 0)
            ' Removing from the last copied index downward means each removal only shifts items
            ' after it. The smaller indices still to come keep pointing at the same items.
            For n As Integer = y.Length - 1 To 0 Step -1
                RENVEVIAList.RemoveAt(y(n))
            Next
            BindEnd()
        End If
    End Sub
    ''' <summary>
    ''' call this method to delete the checked items (from highest to lowest)
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RENVEVIADeleteCheckedItems()
        If CheckedIndices.Count > 0 Then
            ' This uses the same copy-then-remove-backwards order as RENVEVIADeleteSelectedItems,
            ' applied to the checked indices.
            Dim y(CheckedIndices.Count - 1) As Integer
            CheckedIndices.CopyTo(y, 0)
            For n As Integer = y.Length - 1 To 0 Step -1
                RENVEVIAList.RemoveAt(y(n))
            Next
            BindEnd()
        End If
    End Sub
#End Region
#Region "Member Variables"
    Private _SelectedIndexLast As Integer
#End Region
End Class

''' <summary>
''' serializes the mValue and mName into a record that can be dynamically bound to a ListBox.
''' Preserves the Value and Display text.  ( like Internet Explorers Favorites )
''' </summary>
''' <remarks></remarks>
<Serializable()> <ComponentModel.Bindable(True)> Friend Class RENVEVIAListItem
    ''' <summary>
    ''' the Item's Value.  Use a 0 to indicate ignore.  use -1 to indicate that the value is invalid, but is present to warn the user.
    ''' </summary>
    ''' <remarks></remarks>
    Dim mValue As Integer
    ''' <summary>
    ''' the Item's Name.  (shown to the user as the string to select, or "button face")
    ''' </summary>
    ''' <remarks></remarks>
    Dim mName As String
    ''' <summary>
    ''' initialize and empty RENVEVIAListItem
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        ' A default item has Value 0, the ignore marker, and an empty name.
        mValue = 0
        mName = ""
    End Sub
    ''' <summary>
    ''' Initializes an RENVEVIA list item with a name and a value
    ''' </summary>
    Sub New(ByVal sName As String, ByVal iID As Integer)
        mName = sName
        mValue = iID
    End Sub
    ''' <summary>
    ''' the Item's Value.  Use a 0 to indicate ignore.  use -1 to indicate that the value is invalid, but is present to warn the user.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Bindable(True)> Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal Value As Integer)
            mValue = Value
        End Set
    End Property
    ''' <summary>
    ''' the Item's Name.  (shown to the user as the string to select, or "button face")
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Bindable(True)> Public Property Name() As String
        Get
            ' A Nothing name reads as "", so display and name lookups never see Nothing. ToString
            ' below returns the raw field instead.
            If mName Is Nothing Then
                Return ""
            End If
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the Name
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overrides Function ToString() As String
        Return mName
    End Function
    ''' <summary>
    ''' A text equals an item of that name: list lookups (Find_ListBox_ListIndex) compare the text
    ''' they seek with each item of the list.
    ''' </summary>
    Public Shared Operator =(ByVal Text As String, ByVal Item As RENVEVIAListItem) As Boolean
        Return Item IsNot Nothing AndAlso Text = Item.Name
    End Operator
    Public Shared Operator <>(ByVal Text As String, ByVal Item As RENVEVIAListItem) As Boolean
        Return Not Text = Item
    End Operator
End Class
