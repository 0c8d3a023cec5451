''' <summary>
''' Holds the settings of one output column in a COM-visible class: identity, sort and display
''' options, grouping, grid position, English copies of texts, and unit information. Most properties
''' just store and return a private field. The header properties all start from one raw header
''' string, set through HeaderText, and build variants from it: units on a second line, units on the
''' same line, a leading blank line, or a three-line form that also splits the name. Units appear in
''' a header only when UsesUnits is True and Units differs from EMPTY_VALUE, so set both before
''' reading any header form.
''' </summary>
<ComClass(COutputParam.ClassId, COutputParam.InterfaceId, COutputParam.EventsId)> _
Public Class COutputParam

#Region "COM GUIDs"
    ''' <summary>
    ''' The three GUID constants feed the ComClass attribute, which uses them as the COM interface,
    ''' events interface and class identifiers; changing any of them gives the class a different COM
    ''' identity.
    ''' </summary>
    Public Const InterfaceId As String = "A7454C88-023B-4B43-8F1E-D4A0CCFA2400"
    Public Const EventsId As String = "A4461F04-C81D-409F-A64D-720E67ACDD5C"
    Public Const ClassId As String = "4BC6885C-0651-44BF-83B1-6638FB62DFDC"
#End Region

    Private mID As Integer      'Output_functions() element number
    Private mObjType As Integer 'object type
    Private mAppDefault As Integer ' appdefault  'display option integer
    Private mCanBeSorted As Boolean ' can_be_sorted  'have high and low sort buttons
    Private mInputType As Boolean      'Is input parameter
    Private mTextOnlyOutput As Boolean  ' text_only_output  'cannot be visually shown by spreadsheet ctrl
    Private mOutputGroup As Long ' output_group    'integer showing where in output hierarchy is this column
    Private mOutputCtrlName As String ' output_ctrl_name   'spreadsheet column def identifying string
    Private mVRText As String ' vr_text    'variable report only text
    Private mDescription As String  'Used for the .LOG files
    Private mOutputCtrlNameEnglish As String 'Used to provide a consistent internal error/log file outpuCtrlName
    Private mHeaderTextENGLISH As String    'Used to provide a consistent internal error/log file header text
    Private mVRTextENGLISH As String    'Used to provide a consistent internal error/log file variable report text
    Private mUsesUnits As Boolean ' uses_units
    Private mUnits As String
    Private mUnitType As Integer  'unit type number, see UnitsConv_dll
    ''' <summary>
    ''' TempUnits and TempDisplayOrder are stored and returned unchanged; nothing in this class
    ''' reads them, so what they mean is up to the callers.
    ''' </summary>
    Private mTempUnits As String 'Temperary place to hold units
    Private mGridColumn As Integer           'grid column number
    Private mDisplayOrder As Integer ' display_order
    Private mTempDisplayOrder As Integer
    ''' <summary>
    ''' Raw header text without units. Only the HeaderText setter writes it, and every header
    ''' property reads it.
    ''' </summary>
    Private mvarHeaderText As String   'local copy

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property ID() As Integer
        Get
            ID = mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property ObjType() As Integer
        Get
            ObjType = mObjType
        End Get
        Set(ByVal value As Integer)
            mObjType = value
        End Set
    End Property

    Public Property AppDefault() As Integer
        Get
            AppDefault = mAppDefault
        End Get
        Set(ByVal value As Integer)
            mAppDefault = value
        End Set
    End Property

    Public Property CanBeSorted() As Boolean
        Get
            CanBeSorted = mCanBeSorted
        End Get
        Set(ByVal value As Boolean)
            mCanBeSorted = value
        End Set
    End Property

    Public Property InputType() As Boolean
        Get
            InputType = mInputType
        End Get
        Set(ByVal value As Boolean)
            mInputType = value
        End Set
    End Property

    Public Property TextOnlyOutput() As Boolean
        Get
            TextOnlyOutput = mTextOnlyOutput
        End Get
        Set(ByVal value As Boolean)
            mTextOnlyOutput = value
        End Set
    End Property

    Public Property OutputGroup() As Long
        Get
            OutputGroup = mOutputGroup
        End Get
        Set(ByVal value As Long)
            mOutputGroup = value
        End Set
    End Property

    Public Property OutputCtrlName() As String
        Get
            OutputCtrlName = mOutputCtrlName
        End Get
        Set(ByVal value As String)
            mOutputCtrlName = value
        End Set
    End Property

    Public Property VRText() As String
        Get
            VRText = mVRText
        End Get
        Set(ByVal value As String)
            mVRText = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property OutputCtrlNameENGLISH() As String
        Get
            OutputCtrlNameENGLISH = mOutputCtrlNameEnglish
        End Get
        Set(ByVal value As String)
            mOutputCtrlNameEnglish = value
        End Set
    End Property

    Public Property HeaderTextENGLISH() As String
        Get
            HeaderTextENGLISH = mHeaderTextENGLISH
        End Get
        Set(ByVal value As String)
            mHeaderTextENGLISH = value
        End Set
    End Property

    Public Property VRTextENGLISH() As String
        Get
            VRTextENGLISH = mVRTextENGLISH
        End Get
        Set(ByVal value As String)
            mVRTextENGLISH = value
        End Set
    End Property

    Public Property UsesUnits() As Boolean
        Get
            UsesUnits = mUsesUnits
        End Get
        Set(ByVal value As Boolean)
            mUsesUnits = value
        End Set
    End Property

    Public Property Units() As String
        Get
            Units = mUnits
        End Get
        Set(ByVal value As String)
            mUnits = value
        End Set
    End Property

    Public Property UnitType() As Integer
        Get
            UnitType = mUnitType
        End Get
        Set(ByVal value As Integer)
            mUnitType = value
        End Set
    End Property

    Public Property TempUnits() As String
        Get
            TempUnits = mTempUnits
        End Get
        Set(ByVal value As String)
            mTempUnits = value
        End Set
    End Property

    Public Property GridColumn() As Integer
        Get
            GridColumn = mGridColumn
        End Get
        Set(ByVal value As Integer)
            mGridColumn = value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            DisplayOrder = mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    Public Property TempDisplayOrder() As Integer
        Get
            TempDisplayOrder = mTempDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mTempDisplayOrder = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the text as given, while the getter may add the units, so assigning
    ''' HeaderText back to itself adds the units a second time. For example, header "Flow" with
    ''' UsesUnits True and Units "kg/h" reads back as "Flow", a CRLF, then "(kg/h)".
    ''' </summary>
    Public Property HeaderText() As String
        Get
            ' When EXE_Mode is True, any error in this getter is skipped, and the property returns
            ' whatever was assigned before the error, or Nothing if nothing was.
            If EXE_Mode Then On Error Resume Next

            ' Only EMPTY_VALUE is excluded here, so an empty Units string that differs from it
            ' still adds an empty "()" line. HeaderText2LineFeeds and HeaderText3Lines also test
            ' the length.
            If UsesUnits AndAlso Units <> EMPTY_VALUE Then
                HeaderText = mvarHeaderText & vbCrLf & "(" & Units & ")"
            Else
                HeaderText = mvarHeaderText
            End If

        End Get
        Set(ByVal value As String)
            mvarHeaderText = value
        End Set
    End Property

    Public ReadOnly Property HeaderText1Line() As String
        Get
            If EXE_Mode Then On Error Resume Next
            If UsesUnits AndAlso Units <> EMPTY_VALUE Then
                ' Two spaces separate the name from the units, as in "Flow  (kg/h)".
                HeaderText1Line = mvarHeaderText & "  (" & Units & ")"
            Else
                HeaderText1Line = mvarHeaderText
            End If
        End Get
    End Property

    Public ReadOnly Property HeaderNoUnits() As String
        Get
            ' Returns the stored text regardless of UsesUnits and Units.
            HeaderNoUnits = mvarHeaderText
        End Get
    End Property

    Public ReadOnly Property HeaderText2LineFeeds() As String
        Get
            If EXE_Mode Then On Error Resume Next

            If UsesUnits AndAlso Len(Units) > 0 AndAlso Units <> EMPTY_VALUE Then
                ' The leading CRLF makes this form one line taller than HeaderText: a blank line,
                ' "Flow", then "(kg/h)".
                HeaderText2LineFeeds = vbCrLf & mvarHeaderText & vbCrLf & "(" & Units & ")"
            Else
                HeaderText2LineFeeds = vbCrLf & mvarHeaderText
            End If
        End Get
    End Property
    Public ReadOnly Property HeaderText3Lines() As String
        Get
            Dim Text1, Text2 As String
            If EXE_Mode Then On Error Resume Next

            ' Both pieces start as empty strings, so the length test and concatenation below have
            ' strings to work on even if SplitTextInTwo leaves them unchanged.
            Text1 = ""
            Text2 = ""
            SplitTextInTwo(mvarHeaderText, Text1, Text2)
            ' When the header does not split, its one piece moves to the second line and the first
            ' line is left blank. Split and unsplit headers therefore both put their last name
            ' line directly above the units line. For example, "Temperature" with units "C"
            ' becomes a blank line, "Temperature", then "(C)".
            If Len(Text2) = 0 Then
                Text2 = Text1
                Text1 = ""
            End If

            If Units <> EMPTY_VALUE And Len(Units) > 0 And UsesUnits Then
                HeaderText3Lines = Text1 & vbCrLf & Text2 & vbCrLf & "(" & Units & ")"
            Else
                HeaderText3Lines = Text1 & vbCrLf & Text2
            End If
        End Get
    End Property

End Class
