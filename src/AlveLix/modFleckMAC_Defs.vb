Namespace AlveLix
Module modFleckMAC_Defs

    ''' <summary>
    ''' Values are set explicitly and leave gaps, with nothing at &amp;H4 or from &amp;H9 to
    ''' &amp;HF. VB does not range-check enum conversions, so a received byte such as &amp;H4 still
    ''' converts to this type and simply matches no named member. Code that switches on it must
    ''' therefore allow for unnamed values. Zero is kept for the unknown case.
    ''' </summary>
    Public Enum FLECK_MAC_MESSAGE_TYPE
        MAC_MSG_UNKNOWN = &H0
        MSG_TYPE_NOTIFY = &H1
        MSG_TYPE_INFO = &H2
        MSG_TYPE_ADDRESS = &H3
        MSG_TYPE_CONFIG = &H5
        MSG_TYPE_GET_PROPERTY = &H6
        MSG_TYPE_SET_PROPERTY = &H7
        MSG_TYPE_I2C = &H8
        MSG_TYPE_TEST_MESSAGE = &H10
        MSG_TYPE_SENSOR_DATA = &H20
        MSG_TYPE_LOGGER = &H21
        MSG_TYPE_CUSTOM = &H30
    End Enum

    ''' <summary>
    ''' Only the bus-scan subtype, zero, is defined; any other I2C subtype value converts to this
    ''' type without error but has no name.
    ''' </summary>
    Public Enum FLECK_MAC_SUBTYPE_I2C
        I2C_BUS_SCAN = &H0
    End Enum



    ''' <summary>
    ''' The two modes are numbered explicitly as zero and one, so reordering them leaves their
    ''' values unchanged.
    ''' </summary>
    Public Enum LOGGER_BUS_MODE
        LOGGER_BUS_MODE_MODBUS = 0
        LOGGER_BUS_MODE_SDI12 = 1
    End Enum

    ''' <summary>
    ''' Only the first member is numbered; each later one takes the previous value plus one, so
    ''' LOGGER_GET_INFO is 6 and LOGGER_SET_SAMPLE_SYNCHRONISED is 23. Inserting, removing or
    ''' reordering a member shifts every code after it, so new subtypes must go at the end to keep
    ''' existing codes.
    ''' </summary>
    Public Enum FLECK_MAC_SUBTYPE_LOGGER
        LOGGER_INFO = 0 'Logger Info Request
        LOGGER_DATA '1 Logger Data Request
        LOGGER_REQUEST_DATA '2 Request the data payload from readings specified in the payload
        LOGGER_ERASE '3 Erase Logger Table
        LOGGER_GET_CONFIG '4 Get logger config
        LOGGER_SET_CONFIG '5 Set logger config
        LOGGER_GET_INFO
        LOGGER_GET_BUS_CONFIG
        LOGGER_SET_BUS_CONFIG
        LOGGER_GET_TABLE_SIZE
        LOGGER_SET_TABLE_SIZE
        LOGGER_GET_BUS_MODE
        LOGGER_GET_PSU_IDLE_TIME
        LOGGER_SET_PSU_IDLE_TIME
        LOGGER_GET_LAST_INDEX
        LOGGER_SAMPLE_NOW
        LOGGER_GET_TABLE_PARAMETER_COUNT
        ''' <summary>
        ''' Counting on from LOGGER_INFO at zero, this is 17, between the table-parameter count at
        ''' 16 and the pulse-count get at 18.
        ''' </summary>
        LOGGER_DATA_COMPACT
        LOGGER_GET_PULSE_COUNT_CONFIG
        LOGGER_SET_PULSE_COUNT_CONFIG
        LOGGER_GET_UNIT_CONFIG
        LOGGER_SET_UNIT_CONFIG
        LOGGER_GET_SAMPLE_SYNCHRONISED
        LOGGER_SET_SAMPLE_SYNCHRONISED
    End Enum

    ''' <summary>
    ''' Numbered explicitly from zero to five with no gaps.
    ''' </summary>
    Public Enum FLECK_MAC_SUBTYPE_ADDRESS
        ADDRESS_QUERY = &H0     'Queries whether an address has been assigned to the node
        ADDRESS_ASSIGN = &H1    'Request for the unit to use a specified address
        ADDRESS_RELEASE = &H2   'Request for the unit to release a previously assigned address
        ADDRESS_PARENT_SEARCH = &H3
        ADDRESS_REQUEST = &H4
        ADDRESS_PING = &H5
    End Enum

    ''' <summary>
    ''' Backed by UInteger, so any unsigned 32-bit identifier converts to it. The named values run
    ''' from &amp;H100 to &amp;H118, with &amp;H102 through &amp;H104 left unnamed.
    ''' </summary>
    Public Enum TYPES As UInteger
        TYPE_CONFIG_TOOL = &H100UL
        TYPE_DATA_SLAVE = &H101UL
        TYPE_HIGH_CAPACITY_FLECK = &H105UL
        TYPE_Q1001 = &H106UL

        TYPE_UART = &H107UL
        TYPE_TEMPERATURE_HUMIDITY = &H108UL

        TYPE_PT100 = &H109UL

        '		Description	
        'The Fleck ID types defined here are not used in versions of Data Slave PCBs prior to version 2.1. Before this time release Fleck firmware expected configuration data in I2C peripherals and it is not possible to program the required configuration information into these devices.

        TYPE_DATAHUB = &H10AUL
        TYPE_FLECK_ATE = &H10BUL
        TYPE_RS232_TRANSCEIVER = &H10CUL
        TYPE_ETHERNET_GATEWAY = &H10DUL
        TYPE_ATE_PROGRAMMER = &H10EUL
        TYPE_MODULE_TEST = &H10FUL
        TYPE_3G_GATEWAY = &H110UL
        TYPE_GSM_GATEWAY_FLECK = &H111UL
        TYPE_Q1002 = &H112UL
        TYPE_GSM_GATEWAY = &H113UL

        TYPE_Q1003 = &H114UL
        TYPE_DATARELAY = &H115UL
        TYPE_MINI_DATA_SLAVE = &H116UL
        'New type to allow the data viewer to differentiate between Q1001XLP and next gen mini gateway
        TYPE_DATA_GATEWAY = &H117UL
        TYPE_DATA_GATEWAY_FLECK = &H118UL       'data gateway with sim inside
    End Enum

    ''' <summary>
    ''' Numbering starts at one, so zero is not a named config subtype. Values 1 to 36 are
    ''' contiguous and mostly come in get/set pairs. The list then jumps to &amp;H52 and &amp;H53,
    ''' and on to &amp;HF7 and above, leaving the values in between unnamed.
    ''' </summary>
    Public Enum FLECK_MAC_SUBTYPE_CONFIG
        CONFIG_GET_REPORT_INTERVAL = 1
        CONFIG_SET_REPORT_INTERVAL = 2
        CONFIG_GET_POWER_CAL = 3
        CONFIG_GET_POWER_LEVEL = 4
        CONFIG_SET_POWER_LEVEL = 5
        CONFIG_SET_POWER_CAL = 6
        CONFIG_SET_SLEEP_MODE = 7
        CONFIG_SET_FREQUENCY = 8
        CONFIG_SET_OVERAIR_BAUD = 9
        CONFIG_TRY_NEW_RADIO_CONFIG = 10
        CONFIG_GET_SLEEP_MODE = 11
        CONFIG_GET_FRAC_OFFSET = 12
        CONFIG_SET_FRAC_OFFSET = 13
        CONFIG_GET_CONFIG_MODE = 14
        CONFIG_SET_CONFIG_MODE = 15
        CONFIG_GET_SEND_DATA_ON_SAMPLE = 16
        CONFIG_SET_SEND_DATA_ON_SAMPLE = 17
        CONFIG_GET_SEND_DATA_LOGGER_INFO_INTERVAL = 18
        CONFIG_SET_SEND_DATA_LOGGER_INFO_INTERVAL = 19
        CONFIG_GET_XYZ = 20
        CONFIG_SET_XYZ = 21
        CONFIG_GET_HEARTBEAT_INTERVAL = 22
        CONFIG_SET_HEARTBEAT_INTERVAL = 23
        CONFIG_GET_TIME = 24
        CONFIG_SET_TIME = 25
        CONFIG_GET_FBP = 26
        CONFIG_SET_FBP = 27
        CONFIG_GET_UNIT_NAME = 28
        CONFIG_SET_UNIT_NAME = 29
        CONFIG_SET_CODE_1 = 30
        CONFIG_SET_CODE_2 = 31
        CONFIG_CODE_ENTRY = 32
        CONFIG_IDENTIFY = 33
        CONFIG_GET_PREAMBLE_SEARCH_MODE = 34
        CONFIG_SET_PREAMBLE_SEARCH_MODE = 35
        CONFIG_GET_FREQUENCY = 36
        CONFIG_GET_SERIAL = &H52
        CONFIG_SET_SERIAL = &H53
        CONFIG_GET_RXMODE = &HF7
        CONFIG_SET_RXMODE = &HF8
        CONFIG_TEST_MODE = &HFD
        CONFIG_REBOOT = &HFE
        CONFIG_WATCHDOG_TEST = &HFF
    End Enum

    ''' <summary>
    ''' No member is numbered, so the values follow declaration order: NOTIFY_ANNOUNCE 0, NOTIFY_POR
    ''' 1, NOTIFY_SLEEP 2, NOTIFY_HEARTBEAT 3. Reordering the members changes their codes.
    ''' </summary>
    Public Enum FLECK_MAC_SUBTYPE_NOTIFY
        NOTIFY_ANNOUNCE
        NOTIFY_POR
        NOTIFY_SLEEP
        NOTIFY_HEARTBEAT
    End Enum

    ''' <summary>
    ''' Backed by UInteger, with all four modes numbered explicitly from zero, so reordering them
    ''' would not change their values.
    ''' </summary>
    Public Enum FleckRxMode As UInteger
        FLECK_RXMODE_OFF = 0                                    ' Turn off power configuration by default. Radio stays in receive mode forever
        FLECK_RXMODE_NORMAL = 1                                 ' Standard behaviour as per fleck 2.0
        FLECK_RXMODE_CYCLING = 2                                ' The Radio Rx/Tx cycle mode, radio low power receive is activated. Does similar job to low power listen mode on previous radios
        FLECK_RXMODE_LONG_CYCLE = 3                             ' The Radio sleeps longer between receive states than previous mode, used for battery operated fleck slave devices that do not need to receive constantly or very often
    End Enum

End Module
End Namespace
