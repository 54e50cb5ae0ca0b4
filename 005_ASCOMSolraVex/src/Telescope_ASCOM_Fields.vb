' The ASCOM telescope driver that the HUB and POTH back-ends connect to and read.

Partial Public Class Telescope_ASCOM_HUB
    Private m_Telescope As ASCOM.DriverAccess.Telescope
End Class

Partial Public Class Telescope_ASCOM_POTH
    Private m_Telescope As ASCOM.DriverAccess.Telescope
End Class
