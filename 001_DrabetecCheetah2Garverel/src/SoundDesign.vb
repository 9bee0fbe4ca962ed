''' <summary>
''' Serializable data for a sound design: room and outlet inputs, eight-band fan and required
''' levels, attenuator and ductwork settings, and a nested CalculationsClass of per-band
''' intermediate results. Duct sections are managed by members that mirror the Attenuators
''' collection.
''' </summary>
<Serializable()> Public Class SoundDesign
    ' Designin Selection
    Public OutletWidthMM As Double
    Public OutletHeightMM As Double
    Public RoomSizeWidthM As Double
    Public RoomSizeHeightM As Double
    Public RoomSizeLengthM As Double
    Public SoundReachingRoomPC As Double
    Public ReverberationTimeS As Double
    Public SoundReachingOutletPC As Double
    Public DistanceToListenerM As Double
    Public OutletType As Constants.OutletType

    ' Results
    Public FanSWLdB(7) As Double
    Public RequiredNoiseRatingCriteria As String
    Public RequireddB(7) As Double

    ' Attenuator Results
    Public FanVolumeFlowM3S As Double
    Public MaxPressurePa As Double
    Public TypeOfAttenuator As Constants.AttenuatorType
    Public DuctWidthOrDiameterAtAttenuatorMM As Double
    Public DuctHeightAtAttenuatorMM As Double
    Public DuctWorkSections As New List(Of DuctWorkSection)

    Public Attenuators As New Attenuators

    ''' <summary>
    ''' Per-band intermediate values, each array also eight long, and ErrorText starts as an empty
    ''' string rather than Nothing.
    ''' </summary>
    <Serializable()> Public Class CalculationsClass
        ' Calculation Results
        Public OutletCorrections(7) As Double
        Public SWLLeavingSystem(7) As Double
        Public SoundReachingRoom(7) As Double
        Public RoomVolume(7) As Double
        Public Reverberation(7) As Double
        Public SPLReverberant(7) As Double
        Public SoundReachingOutlet(7) As Double
        Public SoundDistance(7) As Double
        Public OutletType(7) As Double
        Public DirectSPL(7) As Double
        Public ResultantSPL(7) As Double
        Public TreatmentRequired(7) As Double
        Public ErrorText As String = ""
    End Class

    Public Calculations As New CalculationsClass

    ''' <summary>
    ''' As the default property, this lets a SoundDesign be indexed directly, as design(0), to reach
    ''' duct sections.
    ''' </summary>
    Default Public Overridable ReadOnly Property DuctWorkSectionItems(ByVal index As Integer) As DuctWorkSection
        Get
            Return DuctWorkSections.Item(index)
        End Get
    End Property

    Public ReadOnly Property CountDuctWorkSection() As Integer
        Get
            Return DuctWorkSections.Count
        End Get
    End Property

    Public Overridable Function AddDuctWorkSection(ByVal DuctWorkSection As DuctWorkSection) As Integer
        DuctWorkSections.Add(DuctWorkSection)
        ' Index is the new item's position, so it is 1 after two adds; ClearDuctWorkSection leaves
        ' Attenuators and Calculations untouched.
        DuctWorkSection.Index = DuctWorkSections.Count - 1
        Return DuctWorkSection.Index
    End Function
    Public Overridable Sub ClearDuctWorkSection()
        DuctWorkSections.Clear()
    End Sub

End Class
