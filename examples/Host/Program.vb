Imports System.Configuration
Imports System.IO

' Sets the session values as the ERP menu program does, from App.config, then opens the form.
Module Program
    Sub Main()
        Dim settings As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        MODHRATNDREGS.sComponentpath = Path.GetDirectoryName(GetType(MODHRATNDREGS.HRAtndRegs).Assembly.Location)
        MODHRATNDREGS.sMenudesc = settings("MenuDesc")
        MODHRATNDREGS.sCompName = settings("CompName")
        MODHRATNDREGS.sUserId = settings("UserId")
        MODHRATNDREGS.sAccess = settings("Access")
        MODHRATNDREGS.dsnCompType = "System.Data.SqlClient"
        MODHRATNDREGS.dsnCompStr = settings("CompDsn")
        Application.EnableVisualStyles()
        Application.Run(New MODHRATNDREGS.HRAtndRegs())
    End Sub
End Module
