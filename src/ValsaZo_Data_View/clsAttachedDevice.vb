' Holds the attached radio's identity and settings as text fields that start empty. Clear puts
' every field back to that empty state. Description derives a readable device type from the
' hardware ID.
Namespace ValsaZo_Data_View
''' <summary>
''' What the probe and the AttachedDevice_* routines have read from the radio on the serial port.
''' </summary>
Public Class clsAttachedDevice
    Public UnitTypeString As String = ""
    Public HardwareIdString As String = ""
    Public UID As String = ""
    Public Serial As String = ""
    Public Software As String = ""
    Public Frequency As String = ""
    Public RxMode As String = ""
    Public PacketMode As String = ""
    Public HopsTTL As String = ""
    Public TxAttemptsLimit As String = ""

    ''' <summary>
    ''' Each field returns to its initial empty string, so values from a previous device cannot
    ''' carry over.
    ''' </summary>
    Public Sub Clear()
        UnitTypeString = ""
        HardwareIdString = ""
        UID = ""
        Serial = ""
        Software = ""
        Frequency = ""
        RxMode = ""
        PacketMode = ""
        HopsTTL = ""
        TxAttemptsLimit = ""
    End Sub

    Public ReadOnly Property Description As String
        Get
            ' Worked out again on each read, so it follows any later change to HardwareIdString.
            Return device_type_description_string(HardwareIdString)
        End Get
    End Property
End Class
End Namespace
