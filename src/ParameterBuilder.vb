Partial Module ParameterBuilder
    ''' <summary>
    ''' Each code group below restarts at 0, so a value only has meaning alongside the field or
    ''' argument it belongs to.
    ''' </summary>
    Public Const PARAM = 0
    Public Const CONFIG = 1
    Public Const CONFIGHIDDEN = 2
    Public Const CAL = 3

    Public Const JOG = 0
    Public Const [SWITCH] = 1
    Public Const SLIDER = 2
    Public Const DROP_DOWN = 3
    Public Const JOG_STOP = 4
    Public Const START = 5
    Public Const NONE = 6

    Public Const ATTRIB_ACK = 0
    Public Const ATTRIB_STATUS = 1
    Public Const ATTRIB_LOGTEXT = &H3F
    Public Const ATTRIB_FLASH = &H51
    Public Const ATTRIB_BOARDREV = &H76
    Public Const ATTRIB_PUCKSNHW = &H77
    Public Const ATTRIB_LICENSE = &H78
    Public Const ATTRIB_CALANDHARDWARE = &H79
    Public Const ATTRIB_MESSAGESTREAM = &H7E

    Public Const FLASH_READ_CONFIG = 0
    Public Const FLASH_WRITE_CONFIG = 1
    Public Const FLASH_DEFAULT_CONFIG = 2
    Public Const FLASH_RESET_CONTROLLER = 3
    Public Const FLASH_BOOTSTRAP_CONTROLLER = 4
    Public Const FLASH_BOOTSTRAP_DONGLE = 5
    Public Const FLASH_RESET_DONGLE = 6
    Public Const FLASH_READ_CONTROLLER_CAL = 8
    Public Const FLASH_WRITE_CONTROLLER_CAL = 9
    Public Const FLASH_READ_PUCK_CAL = 13
    Public Const FLASH_WRITE_PUCK_CAL = 14
    Public Const FLASH_DEFAULT_PUCK_CAL = 15
    ''' <summary>
    ''' The flash codes are not one continuous range. 7 is unassigned and bind jumps to 32, so a
    ''' loop or range check over them would hit gaps.
    ''' </summary>
    Public Const FLASH_SPEKTRUM_BIND = 32
    Public Const MENU_FILE = 0
    Public Const MENU_SYSTEM = 1
    Public Const LIC_A8 = 2

    Private popupForm As FormPopup
    Private callingForm As FormMain
    Private t As New Timer
End Module
