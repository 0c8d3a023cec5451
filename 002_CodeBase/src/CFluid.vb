Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
<ComClass("4BC6885C-0651-44BF-83B1-6638FB62DFDC", "A7454C88-023B-4B43-8F1E-D4A0CCFA2400", "A4461F04-C81D-409F-A64D-720E67ACDD5C")> _
Public Class CFluid
    Public Const InterfaceId As String = "9dd642d3-5877-4fda-bc9a-09165a0c854f"
    Public Const EventsId As String = "1603cc7c-9322-45a8-bcd0-73533e3eb376"
    Public Const ClassId As String = "267d054b-ccf9-4a3b-95b0-61c5ee352eb6"

    'local variable(s) to hold property value(s)

    Private mDBSourceNum As Integer
    Private mCanEdit As Boolean
    Private mFluidType As Integer
    Private mTemperatureUnits As String
    Private mMaxTemp As Single
    Private mMinTemp As Single
    Private mCPFluidIR As Integer
    Private mFluidName As String
    Private mFluidNameAlias As String
    Private mCPMixtureNumber As Integer
    Private mvarCPNumFluidsInMixture As Integer 'local copy
    Private mvarCPMixture() As CCPMixture 'local copy
    Private mMixtureFractionType As Integer

    Public Property DBSourceNum() As Integer
        Get
            DBSourceNum = mDBSourceNum
        End Get
        Set(value As Integer)
            mDBSourceNum = value
        End Set
    End Property

    Public Property CanEdit() As Boolean
        Get
            CanEdit = mCanEdit
        End Get
        Set(value As Boolean)
            mCanEdit = value
        End Set
    End Property

    Public Property FluidType() As Integer
        Get
            FluidType = mFluidType
        End Get
        Set(value As Integer)
            mFluidType = value
        End Set
    End Property

    Public Property TemperatureUnits() As String
        Get
            TemperatureUnits = mTemperatureUnits
        End Get
        Set(value As String)
            mTemperatureUnits = value
        End Set
    End Property

    Public Property MaxTemp() As Single
        Get
            MaxTemp = mMaxTemp
        End Get
        Set(value As Single)
            mMaxTemp = value
        End Set
    End Property

    Public Property MinTemp() As Single
        Get
            MinTemp = mMinTemp
        End Get
        Set(value As Single)
            mMinTemp = value
        End Set
    End Property

    Public Property CPFluidIR() As Integer
        Get
            CPFluidIR = mCPFluidIR
        End Get
        Set(value As Integer)
            mCPFluidIR = value
        End Set
    End Property

    Public Property FluidName() As String
        Get
            FluidName = mFluidName
        End Get
        Set(value As String)
            mFluidName = value
        End Set
    End Property

    Public Property FluidNameAlias() As String
        Get
            FluidNameAlias = mFluidNameAlias
        End Get
        Set(value As String)
            mFluidNameAlias = value
        End Set
    End Property
    Public Property CPMixtureNumber() As Integer
        Get
            CPMixtureNumber = mCPMixtureNumber
        End Get
        Set(value As Integer)
            mCPMixtureNumber = value
        End Set
    End Property


    Public ReadOnly Property CPMixture() As CCPMixture()
        Get
            ' The internal array itself is returned, so callers that change its elements change
            ' this fluid.
            CPMixture = mvarCPMixture
        End Get
    End Property

    Public Property MixtureFractionType() As Integer
        Get
            MixtureFractionType = mMixtureFractionType
        End Get
        Set(value As Integer)
            mMixtureFractionType = value
        End Set
    End Property

    Private Function BuildCPFluidString() As String
        ' When EXE_Mode is set, a failing line is skipped and the remaining fields are still
        ' appended.
        If EXE_Mode Then On Error Resume Next

        Dim localString As String
        Dim Separator As String

        ' The first five fields are joined with a literal comma. Parsing reads every field with
        ' the comma type, so the record reads back only when this separator is also a comma.
        Separator = GetSepTypeCharacter(0)
        Dim i As Integer

        ' NOTE: BuildCPFluidString returns an INCOMPLETE data string

        ' The basic form of the string is:
        '    "Fluid Name, Fluid Type, Max Temp, Min Temp, Temperature Units,
        '    Mixture Number,
        '    NumFluidsInMixture, Fluid Name, Fluid Name Alias, Fluid IR, Mixture Fraction,
        '    Fluid Name, Fluid Name Alias, Fluid IR, Mixture Fraction, ..., MixtureFractionType"
        localString = RemoveFluidComma(FluidName, ChrW(21))

        localString = localString & "," & _
                      CDecimalWrite(FluidType)


        localString = localString & "," & _
           CDecimalWrite(MaxTemp)

        localString = localString & "," & _
          CDecimalWrite(MinTemp)

        localString = localString & "," & _
        TemperatureUnits

        localString = localString & Separator & _
            CDecimalWrite(CPMixtureNumber)


        ' Add fluid name, alias, IR and mixture fraction for each fluid in this mixture
        If CPNumFluidsInMixture = 0 Then
            localString = localString & Separator & CDecimalWrite(1)

            localString = localString & Separator & RemoveFluidComma(FluidName, ChrW(21))

            localString = localString & Separator & RemoveFluidComma(FluidNameAlias, ChrW(21))

            localString = localString & Separator & CDecimalWrite(CPFluidIR)

            localString = localString & Separator & CDecimalWrite(1)
        Else
            localString = localString & Separator & CDecimalWrite(CPNumFluidsInMixture)

            For i = 0 To CPNumFluidsInMixture - 1
                With mvarCPMixture(i)
                    localString = localString & Separator & RemoveFluidComma(.FluidName, ChrW(21))

                    localString = localString & Separator & RemoveFluidComma(.FluidNameAlias, ChrW(21))

                    localString = localString & Separator & CDecimalWrite(.FluidIR)

                    localString = localString & Separator & CDecimalWrite(.MixtureFraction)
                End With
            Next i
            ' The fraction type is written only in the component form.
            localString = localString & Separator & CDecimalWrite(Me.MixtureFractionType)
        End If

        BuildCPFluidString = localString
    End Function

    Private Sub ParseCPFluidString(ByVal dataString As String, ByVal iPos As Integer)
        If EXE_Mode Then On Error Resume Next

        Dim Terminator As sepTypeEnum
        Dim Separator As sepTypeEnum
        Dim strTempData As String
        Dim FracIn As Single
        Dim iData As Integer
        Dim nData As Integer
        Dim NumFluids As Integer
        Dim i As Integer

        Terminator = sepTypeEnum.sepTypeComma
        Separator = sepTypeEnum.sepTypeComma
        ' data string into fluid object
        iPos = 1
        nData = 0
        NumFluids = 0
        FracIn = 0
        strTempData = ""
        ' NOTE: ParseCPFluidString assumes dataString passed has been trimmed for leading and
        ' trailing delimiter and that it does not start with FLUIDDATA keyword
        GetStringData(dataString, iPos, Terminator, strTempData, nData)

        FluidName = AddFluidComma(strTempData)


        ' The basic form of the string is:
        '    "Short Name, Fluid Type, Max Temp, Min Temp, Temperature Units, Mixture Number,
        '    NumFluidsInMixture, Fluid Name, Fluid Name Alias, Fluid IR, Mixture Fraction,
        '    Fluid Name, Fluid Name Alias, Fluid IR, Mixture Fraction, ..., MixtureFractionType"
        GetIntegerData(dataString, iPos, Terminator, FluidType, nData)

        GetSingleData(dataString, iPos, Terminator, MaxTemp, nData)

        GetSingleData(dataString, iPos, Terminator, MinTemp, nData)

        GetStringData(dataString, iPos, Separator, TemperatureUnits, nData)

        GetIntegerData(dataString, iPos, Separator, CPMixtureNumber, nData)

        GetIntegerData(dataString, iPos, Separator, NumFluids, nData)

        ' A record takes the single-fluid path only when its mixture number is 0 and its count is
        ' 1. Any other record is read as a component list; a one-entry list with no trailing
        ' fraction type is then taken back as a single fluid.
        If ((NumFluids = 1) And (CPMixtureNumber = 0)) Then
            mvarCPNumFluidsInMixture = 0
            ' This first field is the component name, which repeats the top-level name and is
            ' discarded. The single-fluid fraction is never read.
            GetStringData(dataString, iPos, Separator, strTempData, nData)

            GetStringData(dataString, iPos, Separator, strTempData, nData)

            FluidNameAlias = AddFluidComma(strTempData)
            GetIntegerData(dataString, iPos, Separator, CPFluidIR, nData)
        Else
            mvarCPNumFluidsInMixture = NumFluids

            ' ReDim drops any earlier components. A count of 0 gives an empty array, and the loop
            ' below is skipped.
            ReDim mvarCPMixture(mvarCPNumFluidsInMixture - 1)

            For i = 0 To CPNumFluidsInMixture - 1
                ' Add a new component to the CPMixture collection object
                mvarCPMixture(i) = New CCPMixture

                With mvarCPMixture(i)
                    GetStringData(dataString, iPos, Separator, strTempData, nData)
                    .FluidName = AddFluidComma(strTempData)

                    GetStringData(dataString, iPos, Separator, strTempData, nData)
                    .FluidNameAlias = AddFluidComma(strTempData)

                    GetIntegerData(dataString, iPos, Separator, iData, nData)
                    .FluidIR = iData

                    GetSingleData(dataString, iPos, Separator, FracIn, nData)
                    .MixtureFraction = FracIn
                End With
            Next i

            GetIntegerData(dataString, iPos, Separator, iData, nData)
            ' The read value is kept only when nData comes back 0. Otherwise, or when the value
            ' read is 0, the fraction type falls back to 1.
            If (nData = 0) Then
                MixtureFractionType = iData
            ElseIf (NumFluids = 1) Then
                ' A single-fluid record has no fraction type; its one entry holds this fluid's
                ' alias and IR.
                FluidNameAlias = mvarCPMixture(0).FluidNameAlias
                CPFluidIR = mvarCPMixture(0).FluidIR
                ClearAllMixtures()
            End If
            If Not (nData = 0) Or (Me.MixtureFractionType = 0) Then
                MixtureFractionType = 1
            End If
        End If

        ' Set fluid type if necessary
        If Me.FluidType <> 2 And Me.FluidType <> 3 Then
            If Me.CPNumFluidsInMixture <= 1 Then
                Me.FluidType = 2
            Else
                Me.FluidType = 3
            End If
        End If


        ' If fluid name alias is still not populated, set it to fluid name.
        If String.IsNullOrWhiteSpace(Me.FluidNameAlias) Then
            Me.FluidNameAlias = Me.FluidName
        End If
    End Sub

    Public Function BuildData() As String
        If EXE_Mode Then On Error Resume Next

        BuildData = BuildCPFluidString()
    End Function

    Public Sub CopyMeFrom(ByVal OtherFluidObj As CFluid)
        If EXE_Mode Then On Error Resume Next

        ' Only the name, database source and edit flag are copied. Type, temperatures and
        ' components keep their current values.
        With OtherFluidObj

            FluidName = .FluidName
            DBSourceNum = .DBSourceNum
            CanEdit = .CanEdit

        End With
    End Sub

    Public Sub ParseData(ByVal dataString As String)
        If EXE_Mode Then On Error Resume Next

        Dim Terminator As sepTypeEnum
        Dim nData As Integer
        Dim iPos As Integer
        Dim strTempData As String


        ' The single-fluid path never touches the component array, so clearing it here keeps stale
        ' components from a previous parse from surviving.
        ClearAllMixtures()

        ' The basic form of the string is:
        '    "Fluid Name, Fluid Type, Max Temp, Min Temp, Temperature Units, Mixture Number,
        '    NumFluidsInMixture, Fluid Name, Fluid Name Alias, Fluid IR, MixtureFraction,
        '    Fluid Name, Fluid Name Alias, Fluid IR, Mixture Fraction, ..., MixtureFractionType"
        Terminator = sepTypeEnum.sepTypeComma
        nData = 0

        ' Initialize loop variables 
        iPos = 1
        ' Start at 1 for a fresh string
        strTempData = ""
        GetStringData(dataString, iPos, Terminator, strTempData, nData)

        GetIntegerData(dataString, iPos, Terminator, FluidType, nData)

        ' Parse the whole fluid string again from the start
        iPos = 1
        Call ParseCPFluidString(dataString, iPos)
    End Sub

    Public Sub New()
        MyBase.New()
        If EXE_Mode Then On Error Resume Next

        FluidType = 2
        FluidName = EMPTY_VALUE
        ' The alias is copied once here and does not follow later name changes. Parsing restores
        ' it from the name only when it is blank.
        FluidNameAlias = FluidName
        ' NOTE: This may need to be changed to "IP" or ""
        TemperatureUnits = EMPTY_VALUE
        MaxTemp = 0
        MinTemp = 0
        mvarCPNumFluidsInMixture = 0
        CPFluidIR = 0

        ' The default mixture number is 1, not 0.
        CPMixtureNumber = 1
    End Sub

    Public Property CPMixture(ByVal index As Integer) As CCPMixture

        Get

            CPMixture = mvarCPMixture(index)
        End Get

        Set(ByVal vData As CCPMixture)

            mvarCPMixture(index) = vData
        End Set

    End Property


    Public Sub ClearAllMixtures()
        If EXE_Mode Then On Error Resume Next

        mvarCPMixture = Nothing
        mvarCPNumFluidsInMixture = 0
    End Sub

    Public Sub AddMixtureItem()
        If EXE_Mode Then On Error Resume Next

        ' Use the array number value to keep track of the number of components
        mvarCPNumFluidsInMixture = mvarCPNumFluidsInMixture + 1

        ' Preserve the previous values in the array, since the array is re-dimensioned
        ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture - 1)

        ' Add a new component to the CPMixture collection object
        mvarCPMixture(mvarCPNumFluidsInMixture - 1) = New CCPMixture
    End Sub

    Public Sub RemoveMixtureItem(ByVal IndexToRemove As Integer)
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer


        If mvarCPNumFluidsInMixture > 1 Then
            ' IndexToRemove must lie between 0 and count - 1. For example, with 3 items, removing
            ' 0 moves items 1 and 2 into slots 0 and 1, clears slot 2, and shrinks the array to 2.
            For i = IndexToRemove To mvarCPNumFluidsInMixture - 2
                ' Shift the following components down by one
                mvarCPMixture(i) = mvarCPMixture(i + 1)
            Next i
        End If

        mvarCPMixture(mvarCPNumFluidsInMixture - 1) = Nothing
        mvarCPNumFluidsInMixture = mvarCPNumFluidsInMixture - 1

        If mvarCPNumFluidsInMixture > 0 Then
            ' Preserve the previous values in the array, since the array is re-dimensioned
            ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture - 1)
        Else
            ' Last item was removed - set the array to Nothing
            mvarCPMixture = Nothing
        End If
    End Sub

    Public ReadOnly Property CPNumFluidsInMixture() As Integer
        Get

            CPNumFluidsInMixture = mvarCPNumFluidsInMixture
        End Get
    End Property
    Public Sub CopyMeFromFluidData(ByVal OtherFluidObj As CFluid)
        If EXE_Mode Then On Error Resume Next

        Dim TempData As String

        ' Parse data to new object from given fluid object
        TempData = OtherFluidObj.BuildData()
        Call Me.ParseData(TempData)
    End Sub
    ' Temporary properties for exchange of data with package
    ' Person is responsible for ensuring these data are in sync with
    ' fluid object property values.
    ' If no changes from original values were made, that data array is empty (Nothing)
    ' Any added items will have blank data.  Items that were removed will have Nothing
    ' in their entry within the returned array
    Public Property CPMixtureObject() As Object
        Get
            If mvarCPMixture Is Nothing Then
                CPMixtureObject = Nothing
            Else
                ' The returned array is new, but its elements are the same component objects.
                CPMixtureObject = mvarCPMixture.Cast(Of Object)().ToArray()
            End If
        End Get
        Set(ByVal value As Object)
            ' Any non-Nothing value that is not an array throws here.
            Dim tempData As Object = CType(value, Array)

            ' First, clear all current mixtures
            ' Then, add any in the passed data array value
            ClearAllMixtures()
            If tempData Is Nothing Then
                mvarCPMixture = Nothing
            Else
                Dim i
                For i = 0 To tempData.Length - 1
                    Try
                        ' AddMixtureItem adds the slot before the fields are read. An element that
                        ' fails still leaves its slot, so the count always equals the input
                        ' length.
                        AddMixtureItem()
                        mvarCPMixture(i) = New CCPMixture
                        mvarCPMixture(i).FluidName = tempData(i).FluidName
                        mvarCPMixture(i).FluidNameAlias = tempData(i).FluidNameAlias
                        mvarCPMixture(i).FluidIR = tempData(i).FluidIR
                        mvarCPMixture(i).MixtureFraction = tempData(i).MixtureFraction
                    Catch ex As Exception
                        ShowErrorMessage(ex, "CFluid", "CPMixtureObject")
                    End Try
                Next i
            End If
        End Set
    End Property

    Private Sub Finalize()
        ClearAllMixtures()
    End Sub
End Class
