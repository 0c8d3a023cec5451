Imports System.ComponentModel
Imports DevExpress.XtraTab

''' <summary>
''' The program's tab control. Besides the pages' own API it answers to the names the older forms
''' use for a TabControl: SelectedTab, SelectedIndex, ShowTabs, Alignment and ImageList.
''' </summary>
Friend Class RENVEVIATab
    Inherits XtraTabControl

#Region "Custom Properties"
    <Category("_RENVEVIA")> Friend Property SelectedTab() As RENVEVIATabPage
        Get
            Return TryCast(SelectedTabPage, RENVEVIATabPage)
        End Get
        Set(ByVal Value As RENVEVIATabPage)
            SelectedTabPage = Value
        End Set
    End Property
    '************************************
    ''' <summary>The index of the selected page among all pages, shown or not; -1 for none.</summary>
    <Category("_RENVEVIA")> Friend Property SelectedIndex() As Integer
        Get
            Return SelectedTabPageIndex
        End Get
        Set(ByVal Value As Integer)
            SelectedTabPageIndex = Value
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA"), DefaultValue(True)> Friend Property ShowTabs() As Boolean
        Get
            Return ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
        End Get
        Set(ByVal Value As Boolean)
            ShowTabHeader = If(Value, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
        End Set
    End Property
    '************************************
    ''' <summary>Bottom puts the headers under the pages; any other alignment puts them on top.</summary>
    <Category("_RENVEVIA"), DefaultValue(TabAlignment.Top)> Friend Property Alignment() As TabAlignment
        Get
            Return If(HeaderLocation = TabHeaderLocation.Bottom, TabAlignment.Bottom, TabAlignment.Top)
        End Get
        Set(ByVal Value As TabAlignment)
            HeaderLocation = If(Value = TabAlignment.Bottom, TabHeaderLocation.Bottom, TabHeaderLocation.Top)
        End Set
    End Property
    '************************************
    <Category("_RENVEVIA")> Friend Property ImageList() As ImageList
        Get
            Return Images
        End Get
        Set(ByVal Value As ImageList)
            Images = Value
        End Set
    End Property
#End Region
End Class

''' <summary>A page of RENVEVIATab.</summary>
Friend Class RENVEVIATabPage
    Inherits XtraTabPage

    ''' <summary>True while this page is the one its tab control shows.</summary>
    <Browsable(False)> Friend ReadOnly Property IsSelected() As Boolean
        Get
            Return TabControl IsNot Nothing AndAlso TabControl.SelectedTabPage Is Me
        End Get
    End Property
End Class
