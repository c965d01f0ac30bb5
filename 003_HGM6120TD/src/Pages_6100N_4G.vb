' Pages of the tree that issues 8 and 9 fill; each is an empty page until then.
Public Class Frm_Module
    Inherits Form
End Class
Public Class Frm_Mains
    Inherits Form
End Class
Public Class Frm_Gens
    Inherits Form
End Class
Public Class Frm_Timer
    Inherits Form
End Class
Public Class Frm_Engine
    Inherits Form
End Class
Public Class Frm_Loads
    Inherits Form
End Class
Public Class Frm_Switch
    Inherits Form
End Class
Public Class Frm_TemperatureSensor
    Inherits Form
End Class
Public Class Frm_LevelSensor
    Inherits Form
End Class
Public Class Frm_Input
    Inherits Form
End Class
Public Class Frm_Output
    Inherits Form
End Class
Public Class Frm_Start
    Inherits Form
End Class
Public Class Frm_Stop
    Inherits Form
End Class
Public Class Frm_Maintenance
    Inherits Form
End Class
Public Class Frm_GenStatus
    Inherits Form
End Class
Public Class Frm_RemoteContrl_4020T
    Inherits Form
End Class
Public Class Frm_Electric
    Inherits Form
End Class
Public Class Frm_Event
    Inherits Form
End Class
Public Class Frm_TimeAdjust
    Inherits Form
End Class
Public Class Frm_Calibrate_VoltCurrent
    Inherits Form
End Class
Public Class Frm_UserPage_HGM6100N
    Inherits Form
End Class
Public Class Frm_Cloud
    Inherits Form
End Class
Public Class Frm_GSM
    Inherits Form
End Class
Public Class Frm_AutoStart_4020T
    Inherits Form
End Class
