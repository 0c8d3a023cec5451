Option Explicit On
Option Strict On

''' <summary>
''' The constants below set the class, interface and event IDs that COM clients bind to.
''' Changing them breaks existing registrations.
''' </summary>
<ComClass(CCPMixture.ClassId, CCPMixture.InterfaceId, CCPMixture.EventsId)>
Public Class CCPMixture
    ' Implements TorneVia 3.0 compliant coding practices
    '
    ' Description:
    '   Component fluid and mass fraction 
    '
    ' Last modified: 8:50 AM 4/4/2022
    '**************************************************

    Public Const ClassId As String = "e293be2c-30f7-4e45-ae71-676531f74a0f"
    Public Const EventsId As String = "e7ee2dc8-7955-407c-bfdf-fb30b01654c4"
    Public Const InterfaceId As String = "e57fc853-176d-4a1b-8fe5-e21d135969dc"
    '***************************************************
    '***************************************************
    '***************************************************
    ' Create member variables (names beginning with "m")
    Private mFluidName As String

    Private mFluidNameAlias As String
    Private mFluidIR As Integer
    ''' <summary>
    ''' No range check: any Single, including negatives or values above 1, is stored as given.
    ''' </summary>
    Private mMixtureFraction As Single

    '***************************************************
    ' Create public read/write properties. 
    Property FluidName() As String
        Get
            FluidName = mFluidName
        End Get
        Set(value As String)
            mFluidName = value
        End Set
    End Property

    Property FluidNameAlias() As String
        Get
            FluidNameAlias = mFluidNameAlias
        End Get
        Set(value As String)
            mFluidNameAlias = value
        End Set
    End Property

    Property FluidIR() As Integer
        Get
            FluidIR = mFluidIR
        End Get
        Set(value As Integer)
            mFluidIR = value
        End Set
    End Property

    Property MixtureFraction() As Single
        Get
            MixtureFraction = mMixtureFraction
        End Get
        Set(value As Single)
            mMixtureFraction = value
        End Set
    End Property

End Class
