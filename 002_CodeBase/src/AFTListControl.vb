''' <summary>
''' The list controls AFTComboBox, AFTListBox and RENVEVIACheckedListBox: each is filled between
''' BindStart and BindEnd.
''' </summary>
Friend Interface AFTListControl
    Sub BindStart()
    Sub BindEnd()
End Interface
