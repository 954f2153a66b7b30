Namespace ValsaZo_Data_View
''' <summary>
''' Program-wide state shared by the forms and the serial routines: the reply flags of the AT
''' exchange, the unit being configured, the mode gates, the attached device and fixed lists.
''' </summary>
Module modGlobals

    Public LastATcommand As String
    Public LastATResponse As String
    Public ExpectedRemoteResponse As String
    Public RxBuffer As String
    Public GlobalConfigDestination As String
    Public GlobalUnitSearch As String
    Public GlobalCodeEntry As String
    Public PreferedSerialPort As String
    Public Local_application_folder As String

    Public AT_response_received As Boolean
    Public AT_timed_out As Boolean
    Public AT_error As Boolean
    Public ExpectedRemoteResponse_Received As Boolean
    Public GlobalLoggerRecord As Boolean
    Public ManualSensorSampleRequested As Boolean
    Public GlobalDevMode As Boolean
    Public GlobalAdminMode As Boolean
    Public OneDayPasswordModeActive As Boolean
    Public GlobalLogAutoScroll As Boolean = True
    Public IsInWD As Boolean

    ''' <summary>1 for ACK, -1 for NAK, 0 while none has come.</summary>
    Public ACK_response_received As Integer
    Public GlobalConfigDestinationAwakeCounter As Integer
    Public PreferedBaudRate As Integer

    Public OneDayPasswordModeDate As Date

    Public DARK_MODE_WINDOW_BACKCOLOR As Color = Color.FromArgb(45, 45, 48)
    Public DARK_MODE_WINDOW_FORECOLOR As Color = Color.Gainsboro
    Public DARK_MODE_CONTENT_BACKCOLOR As Color = Color.FromArgb(30, 30, 30)
    Public DARK_MODE_CONTENT_FORECOLOR As Color = Color.Gainsboro
    Public COLOR_GREEN As Color = Color.LightGreen
    Public FORECOLOR_RED As Color = Color.Red

    Public PART_NUMBER_ARRAY_CONFIG_TOOL As String() = {"05-1003-001", "05-1004-001", "05-1004-002", "05-1004-003", "05-1004-004"}
    Public PART_NUMBER_ARRAY_DATAGATEWAY As String() = {"05-1026-001", "05-1026-002"}

    ''' <summary>Channels in MHz, 25 kHz apart.</summary>
    Public DEFAULT_FREQUENCIES_869 As Double() = {869.4, 869.425, 869.45, 869.475, 869.5, 869.525, 869.55, 869.575, 869.6, 869.625, 869.65}
    Public DEFAULT_FREQUENCIES_915 As Double() = {921.5, 921.525, 921.55, 921.575, 921.6, 921.625, 921.65, 921.675, 921.7, 921.725, 921.75}

    Public AttachedDevice As New clsAttachedDevice

End Module
End Namespace
