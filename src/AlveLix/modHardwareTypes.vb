Namespace AlveLix
''' <summary>
''' Every constant here is declared As UInteger, whether or not its literal carries the UI suffix.
''' Board values fall between &amp;H4100200 and &amp;H4104500 and unit values between &amp;H5100200
''' and &amp;H5103200, so no board number equals a unit number.
''' </summary>
Module modHardwareTypes
	Public Const PCB_ASSEMBLY_3G_GATEWAY As UInteger = &H4100200
	Public Const PCB_ASSEMBLY_DATASLAVE As UInteger = &H4100400
	Public Const PCB_ASSEMBLY_PT100 As UInteger = &H4100700
	Public Const PCB_ASSEMBLY_CONFIG_TOOL As UInteger = &H4100800
	Public Const PCB_ASSEMBLY_XE_TWO As UInteger = &H4100900

	Public Const PCB_ASSEMBLY_Q1001 As UInteger = &H4102300UI
	Public Const PCB_ASSEMBLY_Q1002 As UInteger = &H4102600UI
	Public Const PCB_ASSEMBLY_GSM_GATEWAY As UInteger = &H4102900UI
	Public Const PCB_ASSEMBLY_Q1003 As UInteger = &H4103000UI
	Public Const PCB_ASSEMBLY_DATARELAY As UInteger = &H4103300UI
	''' <summary>
	''' Listed after DATARELAY even though its value, &amp;H4103200, is lower, so source order is
	''' not value order.
	''' </summary>
	Public Const PCB_ASSEMBLY_MINIDATASLAVE As UInteger = &H4103200UI
	Public Const PCB_ASSEMBLY_DATAGATEWAY As UInteger = &H4104500UI

	Public Const UNIT_ASSEMBLY_DATASLAVE As UInteger = &H5100200UI
	Public Const UNIT_ASSEMBLY_CONFIG_TOOL As UInteger = &H5100400UI
	Public Const UNIT_ASSEMBLY_GSM_GATEWAY As UInteger = &H5102100UI
	Public Const UNIT_ASSEMBLY_DATARELAY As UInteger = &H5102400UI
	Public Const UNIT_ASSEMBLY_MINIDATASLAVE As UInteger = &H5103200UI
	''' <summary>
	''' At &amp;H5102600, this value is lower than the mini data slave unit above it.
	''' </summary>
	Public Const UNIT_ASSEMBLY_DATAGATEWAY As UInteger = &H5102600UI

End Module
End Namespace
