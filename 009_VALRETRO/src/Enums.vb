''' <summary>
''' The panel a channel shows (Channel.CurrentMenu); a new channel starts at its main menu.
''' </summary>
Public Enum MenuType
    MainMenu
    Flow
    PCA
    Occlusion
    Cleaning
    DutInfo
    AutoSequence
    ASResults
    Instructions
End Enum

''' <summary>
''' Where a channel's step stands (frmMain.StepStatus). A new channel stands at its menu.
''' </summary>
Public Enum StepStatusType
    Menu
    Configuring
    Running
    Stopped
    Completed
    DoneWait
    ErrorDetected
    AutoSequenceList
    AutoSeqResults
End Enum

''' <summary>
''' The operator's answer that RunSequence waits for (frmMain.StepResponse); Waiting is none yet.
''' </summary>
Public Enum StepResponseType
    Waiting
    SameStep
    Done
    NextStep
    PreviousStep
    Abort
End Enum

''' <summary>
''' The kind of a test or sequence step. Saved as its number in .tst, .seq and .dat files, so
''' new kinds belong at the end.
''' </summary>
Public Enum TestType
    FlowTest
    PcaTest
    OccTest
    Cleaning
    Instructions
End Enum

''' <summary>
''' What a test's limits are checked against. Saved as its number, so new values belong at the end.
''' </summary>
Public Enum LimitParameterType
    AverageFlow
    InstantFlow
    Volume
    Flow
    Duration
    Pressure
    None
End Enum

''' <summary>
''' Whether the upper and lower limits are a percentage of the set value or values of their own.
''' </summary>
Public Enum LimitThresholdType
    Percent
    Value
End Enum

''' <summary>
''' Whether the module starts measuring by itself (KEY:AUTO) or on the operator's start (KEY:START).
''' </summary>
Public Enum StartConditionType
    Automatic
    Manual
End Enum

''' <summary>
''' What ends a flow test.
''' </summary>
Public Enum EndConditionType
    Duration
    Volume
    DurationOrVolume
    DurationAndVolume
End Enum

''' <summary>
''' How the occlusion test's pump is stopped.
''' </summary>
Public Enum OccPumpTypeType
    Manual
    Automatic
End Enum

''' <summary>
''' The key layout of the numpad dialog (fNumpad75x75): digits only, digits with a decimal point,
''' or the full pad.
''' </summary>
Public Enum NumPadType
    ZeroOnly
    WithDecimal
    Full
End Enum

''' <summary>
''' The index of the button clicked in frmMain.ShowMessage: the first button (Yes, Ok, Now) is 0.
''' </summary>
Public Enum MessageBoxResult
    Yes
    No
End Enum

''' <summary>
''' Marshals text from a serial port's thread to the debug terminal (frmMain.ProcessTerminalCommand).
''' </summary>
Public Delegate Sub ProcessTerminalDelegate(ByRef strCommand As String)

''' <summary>
''' Marshals a command from the PC link to the UI thread (frmMain.ProcessRemoteCommand).
''' </summary>
Public Delegate Sub ProcessComoDelegate(ByRef strCommand As String)

''' <summary>
''' Hands a line of text to the UI thread.
''' </summary>
Public Delegate Sub AddMessage(ByVal strMessage As String)
