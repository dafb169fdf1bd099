' The start: loads the .config's settings into swglobals and opens the Provider-Vendor Links window,
' or with the arguments URL PATIENT_ID the vendor browser.
Imports System.Configuration
Imports melralin.solutions.globals

Public Module Program

    Public Sub Main(ByVal args As String())
        LoadSettings()
        Application.EnableVisualStyles()
        If args.Length >= 2 Then
            Application.Run(New VendorBrowser(args(0), CInt(args(1))))
        Else
            Application.Run(New ShowProviderForOnlineInterfaces())
        End If
    End Sub

    Public Sub LoadSettings()
        Dim settings = ConfigurationManager.AppSettings
        swglobals.gDBConnection1 = settings("ConnectionString")
        swglobals.g3DRXTestMode = CBool(settings("3DRXTestMode"))
        swglobals.gWebServiceProviderId = CInt(settings("WebServiceProviderId"))
        swglobals.gSystemDebugLevel = CInt(settings("SystemDebugLevel"))
        swglobals.g3DRXHost = If(settings("3DRXHost"), swglobals.g3DRXHost)
        swglobals.gTouchSMSHost = If(settings("TouchSMSHost"), swglobals.gTouchSMSHost)
    End Sub

End Module
