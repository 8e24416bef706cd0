''' <summary>
''' Holds the library's shared constants. Two enums name the fields of analog-input and totalizer
''' blocks, and each has a length constant equal to its member count (17 and 14). An enum names the
''' two function-block kinds, and an enum of version IDs carries fixed numeric codes. Two constants
''' give the dictionary file names: the utilities read the data-model one as XML tables and use the
''' private one for message translation.
''' </summary>
Friend Class CLibTypes
  Friend Enum AI_INFO
    BlockType
    BlockNumber
    Channel
    OutputUnit
    PreviousOutputUnit
    InputScaleUpperValue
    InputScaleLowerValue
    OutScaleUpperValue
    OutScaleLowerValue
    LimitHysteresis
    UpperLimitAlarm
    UpperLimitWarning
    LowerLimitWarning
    LowerLimitAlarm
    FailSafeDefaultValue
    PV_Time
    FSafeType
  End Enum

  Friend Const AI_INFO_Length As Integer = 17

  Friend Enum TOT_INFO
    BlockType
    BlockNumber
    Channel
    OutputUnit
    PreviousOutputUnit
    PresetValue
    LimitHysteresis
    UpperLimitAlarm
    UpperLimitWarning
    LowerLimitWarning
    LowerLimitAlarm
    SetTot
    ModeTot
    FailTot
  End Enum

  Friend Const TOT_INFO_Length As Integer = 14

  Friend Enum FB_TYPE
    AnalogInput
    Totalizer
  End Enum

  Friend Enum VER_ID
    ESK4_Flow_ManuSpec = 11
    ESK4_Flow_ProfileSpec = 12
    ESK4_Flow_ESK3_Mode = 14
    ESK4_Flow_ESK3_Mode_SK = 15
    ESK4_Level_ManuSpec = 21
    ESK4_Level_ProfileSpec = 22
  End Enum

  Friend Const DATA_MODEL_DICTIONARY_FILE_NAME As String = "DTMDataModel"
  Friend Const PRIVATE_DICTIONARY_FILE_NAME As String = "PrFunc_pa45d601"
End Class
