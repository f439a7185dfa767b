''' <summary>
''' Shared constants and enums for this plugin. The length constants must match the member
''' counts of the index enums below.
''' </summary>
Friend Class CLibTypes
    ''' <summary>
    ''' Base name of the data model file. GetTable looks for it with ".xml" added, under the
    ''' XMLData folder.
    ''' </summary>
    Friend Const DATA_MODEL_DICTIONARY_FILE_NAME As String = "DTMDataModel"
    ''' <summary>
    ''' Dictionary that the translator loads for "$"-prefixed texts.
    ''' </summary>
    Friend Const PRIVATE_DICTIONARY_FILE_NAME As String = "PrFunc_pa45d901"

    'Definition of the Lengths of the Variables within 
    'the turbodata acquisition of PrivateAz() -> Tabel: BlockData
    Friend Const AI_INFO_Length As Integer = 17
    ''' <summary>
    ''' Must stay equal to the number of TOT_INFO members, just as AI_INFO_Length equals the 17
    ''' AI_INFO members. Adding a member means raising the length.
    ''' </summary>
    Friend Const TOT_INFO_Length As Integer = 14

    'definition to select the version
    Friend Enum VER_ID
        IFC100_RS_485 = 0
        IFC100_STD = 1
        IFC100_STD_IFC090_Mode = 2
        IFC100_SK2 = 3
        IFC100_SK2_IFC090_Mode = 4
        IFC100_RS_485_ProfileSpec = 5
        IFC100_MBP_ProfileSpec = 6
    End Enum

    'Enum is used for identification of the index
    'at the beginning of the PrivateAz()
    Friend Enum FB_TYPE
        AnalogInput
        Totalizer
    End Enum

    ''' <summary>
    ''' Zero-based positions, BlockType = 0 to FSafeType = 16.
    ''' </summary>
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

    ''' <summary>
    ''' Values are single bytes, from 0 to &amp;H82.
    ''' </summary>
    Friend Enum e_IdentNumSelector
        ProfileSpecific = &H0
        ManufacturerSpecific = &H1
        Auto_Mode = &H7F
        IFC090_Mode = &H80
        Water_Mode = &H81
        OIML_Mode = &H82
    End Enum
End Class
