''' <summary>
''' Holds plain settings objects for flow, PCA, occlusion and cleaning tests, plus fixed model
''' strings; Form1 itself declares nothing. Each test class pairs field defaults with a
''' parameterless constructor and a copy constructor. The copy constructor takes another instance
''' and copies its fields one by one, so a caller can change the copy without touching the source
''' object's fields. ModelInfo has no constructor of its own, so each new instance starts with the
''' same three literal strings.
''' </summary>
Public Class Form1

End Class

Public Class FlowTest
    Public FlowFlowRate As Single = 0
    Public FlowVolumeTBI As Single = 0
    Public FlowDuration As Integer = 0
    ''' <summary>
    ''' FlowBackPressure, PcaBackPressure and OccBackPressure all default to 0.2, so a freshly built
    ''' test of any kind starts at the same back pressure.
    ''' </summary>
    Public FlowBackPressure As Single = 0.2
    Public FlowLimitParameter As LimitParameterType = LimitParameterType.AverageFlow
    Public FlowLimitType As LimitThresholdType = LimitThresholdType.Value
    Public FlowLimitUpper As Single = 0
    Public FlowLimitLower As Single = 0
    Public FlowStartCondition As StartConditionType = StartConditionType.Automatic
    Public FlowEndCondition As EndConditionType = EndConditionType.Duration
    Public FlowMeterMode As Boolean = False

    Public Sub New()
        ' Do nothing
    End Sub

    ''' <summary>
    ''' Copies all eleven fields, FlowFlowRate through FlowMeterMode, one to one. A field added to
    ''' the class must also be copied here, or a copied test silently keeps that field's default
    ''' instead of the source value.
    ''' </summary>
    Public Sub New(ByVal myFlowTest As FlowTest)
        Me.FlowFlowRate = myFlowTest.FlowFlowRate
        Me.FlowVolumeTBI = myFlowTest.FlowVolumeTBI
        Me.FlowDuration = myFlowTest.FlowDuration
        Me.FlowBackPressure = myFlowTest.FlowBackPressure
        Me.FlowLimitParameter = myFlowTest.FlowLimitParameter
        Me.FlowLimitType = myFlowTest.FlowLimitType
        Me.FlowLimitUpper = myFlowTest.FlowLimitUpper
        Me.FlowLimitLower = myFlowTest.FlowLimitLower
        Me.FlowStartCondition = myFlowTest.FlowStartCondition
        Me.FlowEndCondition = myFlowTest.FlowEndCondition
        Me.FlowMeterMode = myFlowTest.FlowMeterMode
    End Sub
End Class

Public Class PcaTest
    Public PcaLimitExpectedMeasurement As Single = 0
    Public PcaDuration As Integer = 0
    Public PcaBackPressure As Single = 0.2
    Public PcaLimitParameter As LimitParameterType = LimitParameterType.Flow
    Public PcaLimitType As LimitThresholdType = LimitThresholdType.Value
    Public PcaLimitUpperThreshold As Single = 0
    Public PcaLimitLowerThreshold As Single = 0
    Public PcaBasalFlow As Single = 0
    ''' <summary>
    ''' Declared Long while PcaDuration is Integer, so code that reads or assigns both must respect
    ''' the wider range of this field.
    ''' </summary>
    Public PcaLockoutTime As Long = 0
    Public PcaLoadingDose As Single = 0
    Public PcaStartCondition As StartConditionType = StartConditionType.Automatic
    Public PcaMeterMode As Boolean = False

    Public Sub New()
        ' Do nothing
    End Sub

    ''' <summary>
    ''' Copies all twelve fields in declaration order. A new field needs its own line here, or
    ''' copies fall back to its default.
    ''' </summary>
    Public Sub New(ByVal myPcaTest As PcaTest)
        Me.PcaLimitExpectedMeasurement = myPcaTest.PcaLimitExpectedMeasurement
        Me.PcaDuration = myPcaTest.PcaDuration
        Me.PcaBackPressure = myPcaTest.PcaBackPressure
        Me.PcaLimitParameter = myPcaTest.PcaLimitParameter
        Me.PcaLimitType = myPcaTest.PcaLimitType
        Me.PcaLimitUpperThreshold = myPcaTest.PcaLimitUpperThreshold
        Me.PcaLimitLowerThreshold = myPcaTest.PcaLimitLowerThreshold
        Me.PcaBasalFlow = myPcaTest.PcaBasalFlow
        Me.PcaLockoutTime = myPcaTest.PcaLockoutTime
        Me.PcaLoadingDose = myPcaTest.PcaLoadingDose
        Me.PcaStartCondition = myPcaTest.PcaStartCondition
        Me.PcaMeterMode = myPcaTest.PcaMeterMode
    End Sub

End Class

Public Class OccTest
    Public OccBackPressure As Single = 0.2
    Public OccPumpType As OccPumpTypeType = OccPumpTypeType.Manual
    Public OccUpperLimit As Single = 0
    Public OccLowerLimit As Single = 0
    Public OccStartCondition As StartConditionType = StartConditionType.Automatic
    Public OccLimitParameter As LimitParameterType = LimitParameterType.Pressure
    Public OccMeterMode As Boolean = False

    Public Sub New()
        ' Do nothing
    End Sub

    ''' <summary>
    ''' Copies all seven fields. Any new field must be added here as well, or it will not carry over
    ''' to the copy.
    ''' </summary>
    Public Sub New(ByVal myOccTest As OccTest)
        Me.OccBackPressure = myOccTest.OccBackPressure
        Me.OccPumpType = myOccTest.OccPumpType
        Me.OccUpperLimit = myOccTest.OccUpperLimit
        Me.OccLowerLimit = myOccTest.OccLowerLimit
        Me.OccStartCondition = myOccTest.OccStartCondition
        Me.OccLimitParameter = myOccTest.OccLimitParameter
        Me.OccMeterMode = myOccTest.OccMeterMode
    End Sub
End Class

Public Class CleaningTest
    ''' <summary>
    ''' A new CleaningTest starts at 300. The copy constructor replaces this with the source
    ''' instance's value.
    ''' </summary>
    Public CleaningDuration As Integer = 300   ' Default Cleaning Duration

    Public Sub New()
        ' Do nothing
    End Sub

    Public Sub New(ByVal myCleaningTest As CleaningTest)
        Me.CleaningDuration = myCleaningTest.CleaningDuration
    End Sub
End Class

Public Class ModelInfo
    Public strAutoSequenceHeaderImagePath As String = "\Hard Disk\IPA-3400\ModelInfo\AutoSequence_Header_BC.jpg"
    Public strValretro As String = "IPA-3400"
    Public strIpa3900Fm As String = "IPA-3900-FM"
End Class
