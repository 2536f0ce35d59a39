' Plain data classes hold the state of a multi-channel test station. Each Channel keeps its
' Readings samples, Bolus records, Settings, device and module details and the AutoSequenceStep
' list it runs. SequenceData, FrameInfo and FrameProfile group sequence results, frame details and
' station preferences. Where a type has behavior, it is a copy constructor that builds a new
' object from an existing one field by field. Settings nests four test setting objects and is
' reused by Channel, AutoSequenceStep, TestTemplate and FrameProfile.
Imports EvreRex
Imports Newtonsoft
Imports System


''' <summary>
''' DataBucket, Bolus and CurrentSequence start as new empty lists. LoadedFrameInfo and
''' LoadedModuleInfo have no initializer and stay Nothing until assigned, so code reading them has
''' to allow for Nothing.
''' </summary>
Public Class Channel
    Public Active As Boolean = False
    Public CurrentMenu As MenuType = MenuType.MainMenu
    Public Enabled As Boolean = False
    Public Primed As Boolean = False
    Public DataBucket As List(Of Readings) = New List(Of Readings)
    Public Bolus As List(Of Bolus) = New List(Of Bolus)
    Public Settings As New Settings()
    Public CurrentSequence As List(Of AutoSequenceStep) = New List(Of AutoSequenceStep)
    ''' <summary>
    ''' True by default, unlike SequenceData.SingleTest, which starts False.
    ''' </summary>
    Public SingleTest As Boolean = True
    Public Graph As New Graph()
    Public DutInfo As New DutInfo()
    Public ModuleInfo As New ModuleInfo()
    ''' <summary>
    ''' New DateTime() gives DateTime.MinValue, so an unset test date reads as that value rather
    ''' than the current time.
    ''' </summary>
    Public TestDate As New DateTime()
    Public FlowTestTemplateFilename As String = ""
    Public PcaTestTemplateFilename As String = ""
    Public OccTestTemplateFilename As String = ""
    Public LoadedFrameInfo As FrameInfo
    Public LoadedModuleInfo As ModuleInfo
    Public LoadedAutoSequenceFilename As String = ""
End Class

Public Class Readings
    Public Seconds As Integer = 0
    Public Pressure As Single = 0.0
    Public Volume As Single = 0.0
    Public AvgFlow As Single = 0.0
    Public InstFlow As Single = 0.0
    Public PercentError As Single = 0.0
    Public MaxSeconds As Integer = 0
    ''' <summary>
    ''' This is Int64, unlike the Integer Seconds, so it can hold counts beyond Integer's limit of
    ''' 2,147,483,647.
    ''' </summary>
    Public SecondsRaw As Int64 = 0
    Public AlarmSeconds As Integer = 0
    Public ValveSwitching As Boolean = False
    'add float values to hold the reading info after it is switched to the running channel
    Public MaxPressure As Single = 0.0
    Public MinPressure As Single = 0.0
    Public MaxInstFlow As Single = 0.0
    Public MinInstFlow As Single = 0.0
    Public MaxAvgFlow As Single = 0.0
    Public MinAvgFlow As Single = 0.0
    Public MaxVolume As Single = 0.0
    Public MinVolume As Single = 0.0
    Public MaxPercentError As Single = 0.0
    Public MinPercentErrror As Single = 0.0

    Sub New()
    End Sub
    ''' <summary>
    ''' Every field is copied one by one, both the current values and the Max/Min pairs. All of them
    ''' are value types, so later changes to myReadings don't show in the copy. Passing Nothing
    ''' throws a NullReferenceException on the first read.
    ''' </summary>
    Sub New(ByVal myReadings As Readings)
        Me.Seconds = myReadings.Seconds
        Me.Pressure = myReadings.Pressure
        Me.Volume = myReadings.Volume
        Me.AvgFlow = myReadings.AvgFlow
        Me.InstFlow = myReadings.InstFlow
        Me.PercentError = myReadings.PercentError
        Me.MaxSeconds = myReadings.MaxSeconds
        Me.SecondsRaw = myReadings.SecondsRaw
        Me.AlarmSeconds = myReadings.AlarmSeconds
        Me.ValveSwitching = myReadings.ValveSwitching
        Me.MaxPressure = myReadings.MaxPressure
        Me.MinPressure = myReadings.MinPressure
        Me.MaxInstFlow = myReadings.MaxInstFlow
        Me.MinInstFlow = myReadings.MinInstFlow
        Me.MaxAvgFlow = myReadings.MaxAvgFlow
        Me.MinAvgFlow = myReadings.MinAvgFlow
        Me.MaxVolume = myReadings.MaxVolume
        Me.MinVolume = myReadings.MinVolume
        Me.MaxPercentError = myReadings.MaxPercentError
        Me.MinPercentErrror = myReadings.MinPercentErrror
    End Sub
End Class

Public Class Settings
    Public Flow As New FlowTest()
    Public Pca As New PcaTest()
    Public Occ As New OccTest()
    Public Cleaning As New CleaningTest()

    Sub New()
    End Sub
    ''' <summary>
    ''' Each of the four test objects is built through its own constructor from the source member
    ''' rather than by assigning mySettings' references. This object therefore never holds the same
    ''' four instances as the source. A Nothing argument throws.
    ''' </summary>
    Sub New(ByVal mySettings As Settings)
        Flow = New FlowTest(mySettings.Flow)
        Pca = New PcaTest(mySettings.Pca)
        Occ = New OccTest(mySettings.Occ)
        Cleaning = New CleaningTest(mySettings.Cleaning)
    End Sub
End Class

Public Class DutInfo
    Public Serial As String = ""
    Public PumpId As String = ""
    Public Manufacturer As String = ""
    Public Model As String = ""
    Public Technician As String = ""
    Sub New()
    End Sub
    ''' <summary>
    ''' Copies the five strings, so the new object can be reassigned without affecting myDutInfo.
    ''' </summary>
    Sub New(ByVal myDutInfo As DutInfo)
        Serial = myDutInfo.Serial
        PumpId = myDutInfo.PumpId
        Manufacturer = myDutInfo.Manufacturer
        Model = myDutInfo.Model
        Technician = myDutInfo.Technician
    End Sub
End Class

''' <summary>
''' A new step defaults to an Instructions step with English placeholder title and text. The
''' LanguagePack constructor replaces only those two strings.
''' </summary>
Public Class AutoSequenceStep
    Public DataBucket As List(Of Readings) = New List(Of Readings)
    Public Settings As New Settings()
    Public StepType As TestType = TestType.Instructions
    Public StepPassed As Boolean = False
    Public StepComplete As Boolean = False
    Public StepStopped As Boolean = False
    Public StepTitle As String = "Instruction Step"
    Public StepInstructions As String = "Please use a USB keyboard to add instructions to the user as needed."
    Public Bolus As New List(Of Bolus)
    Public BolusCount As Integer = 0
    Public BolusTotalTime As Int64 = 0
    Public BolusTotalVolume As Single = 0
    Public BolusTotalInterval As Int64 = 0
    Public BolusAvgAvgFlow As Single = 0
    Public OccMaxSeconds As Int64 = 0
    Public OccMaxPressure As Single = 0

    Public DutManuf As String = ""
    Public DutModel As String = ""

    Sub New()

    End Sub
    'copy constructor
    Sub New(ByVal newstep As AutoSequenceStep)
        Me.DataBucket = New List(Of Readings)
        Me.Settings = New Settings(newstep.Settings)
        Me.StepType = newstep.StepType
        Me.StepPassed = newstep.StepPassed
        Me.StepComplete = newstep.StepComplete
        Me.StepStopped = newstep.StepStopped
        Me.StepTitle = newstep.StepTitle
        Me.StepInstructions = newstep.StepInstructions
        Me.Bolus = New List(Of Bolus)
        Me.BolusCount = newstep.BolusCount
        Me.BolusTotalTime = newstep.BolusTotalTime
        Me.BolusTotalVolume = newstep.BolusTotalVolume
        Me.BolusTotalInterval = newstep.BolusTotalInterval
        Me.BolusAvgAvgFlow = newstep.BolusAvgAvgFlow
        Me.OccMaxSeconds = newstep.OccMaxSeconds
        Me.OccMaxPressure = newstep.OccMaxPressure
        Me.DutManuf = newstep.DutManuf
        Me.DutModel = newstep.DutModel
    End Sub

    ''' <summary>
    ''' Only the title and instructions come from CurrentLang. Every other field keeps its declared
    ''' default, including StepType Instructions and the empty lists.
    ''' </summary>
    Sub New(ByVal CurrentLang As LanguagePack.LanguagePack)
        Me.StepInstructions = CurrentLang.strInstructionText
        Me.StepTitle = CurrentLang.strInstructionStep
    End Sub
End Class

Public Class ModuleInfo
    Public SerialNumber As String = " "
    Public FirmwareVersion As String = " "
    Public HardwareRevision As String = " "
    Public CalibrationDate As String = " "
    Public CalibrationDue As String = " "
    Public RunTime As Integer = 0
    Public CleanTime As Integer = 0

    Sub New()

    End Sub
    ''' <summary>
    ''' Copies all seven fields, which are strings and integers, so the new object can be changed
    ''' independently of newInfo.
    ''' </summary>
    Sub New(ByVal newInfo As ModuleInfo)
        Me.SerialNumber = newInfo.SerialNumber
        Me.FirmwareVersion = newInfo.FirmwareVersion
        Me.HardwareRevision = newInfo.HardwareRevision
        Me.CalibrationDate = newInfo.CalibrationDate
        Me.CalibrationDue = newInfo.CalibrationDue
        Me.RunTime = newInfo.RunTime
        Me.CleanTime = newInfo.CleanTime
    End Sub
End Class

''' <summary>
''' DisplayedParameter starts at AverageFlow and LimitLines starts True, while Active starts False.
''' </summary>
Public Class Graph

    Public Enum LimitParameterType
        Pressure
        Volume
        AverageFlow
        InstantFlow
        AvgAndInstFlow
        PercentError
        None
    End Enum

    Public Active As Boolean = False
    Public LimitLines As Boolean = True
    Public DisplayedParameter As LimitParameterType = LimitParameterType.AverageFlow

End Class

''' <summary>
''' Duration and Interval are Int64, matching the Int64 BolusTotalTime and BolusTotalInterval fields
''' in AutoSequenceStep.
''' </summary>
Public Class Bolus
    Public AvgFlow As Single = 0
    Public Volume As Single = 0
    Public Duration As Int64 = 0
    Public Interval As Int64 = 0

End Class

''' <summary>
''' Unlike the matching fields in Channel, CurrentSequence, FrameInfo and ModuleInfo have no
''' initializer and stay Nothing until assigned. TestDate defaults to DateTime.MinValue.
''' </summary>
Public Class SequenceData
    Public DutInfo As New DutInfo()
    Public SingleTest As Boolean = False
    Public CurrentSequence As List(Of AutoSequenceStep)
    Public FrameInfo As FrameInfo
    Public ModuleInfo As ModuleInfo
    Public TestDate As DateTime
    Public SequencePassed As Boolean = False
End Class

Public Class FrameInfo
    Public SerialNumber As String = " "
    Public SoftwareVersion As String = ""
    Public HardwareRevision As String = " "
    Public BackPlaneFirmwareRevision As String = " "
    Public OsRevision As String = " "
    Public ModuleFirmware As String = " "
    Public Model As String = " "

    Sub New()
    End Sub
    ''' <summary>
    ''' Copies all seven string fields from newInfo. A Nothing argument throws a
    ''' NullReferenceException.
    ''' </summary>
    Sub New(ByVal newInfo As FrameInfo)
        Me.SerialNumber = newInfo.SerialNumber
        Me.SoftwareVersion = newInfo.SoftwareVersion
        Me.HardwareRevision = newInfo.HardwareRevision
        Me.BackPlaneFirmwareRevision = newInfo.BackPlaneFirmwareRevision
        Me.OsRevision = newInfo.OsRevision
        Me.ModuleFirmware = newInfo.ModuleFirmware
        Me.Model = newInfo.Model
    End Sub
End Class

''' <summary>
''' Neither field is initialized: Settings is Nothing and StepType holds the value 0 of TestType
''' until set.
''' </summary>
Public Class TestTemplate
    Public Settings As Settings
    Public StepType As TestType
End Class

''' <summary>
''' Holds station-wide preferences plus one Settings object per channel, in the fixed set
''' Ch1Settings to Ch4Settings. Each channel's Settings is created empty by the parameterless
''' constructor.
''' </summary>
Public Class FrameProfile
    Public AudioVolumeIndex As Integer = 0
    Public Enum PressureUnitType
        PSI
        mmHG
        mBar
        kPa
    End Enum
    ''' <summary>
    ''' Defaults are PSI, twelve-hour display and the MMDDYYYY date order.
    ''' </summary>
    Public PressureUnit As PressureUnitType = PressureUnitType.PSI

    Public Enum HoursDisplayType
        Twelve
        Twentyfour
    End Enum
    Public HoursDisplay As HoursDisplayType = HoursDisplayType.Twelve

    Public Enum DateFormatType
        MMDDYYYY
        DDMMYYYY
    End Enum
    Public DateFormat As DateFormatType = DateFormatType.MMDDYYYY
    Public DateTimeFormat As String = ""

    ''' <summary>
    ''' Starts at 1, the smallest positive window size.
    ''' </summary>
    Public FlowAveragingWindow As Integer = 1

    Public Ch1Settings As New Settings()
    Public Ch2Settings As New Settings()
    Public Ch3Settings As New Settings()
    Public Ch4Settings As New Settings()

    Public SystemLanguage As String = "English.lng"
    Public LastNetworkPath As String = ""
    Public DensityMode As Boolean = False
    ''' <summary>
    ''' Starts at 1.0 with DensityMode False.
    ''' </summary>
    Public DensityMultiplier As Single = 1.0

End Class
