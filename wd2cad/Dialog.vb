''' <summary>
''' Provides two helper classes: a RichTextBox that switches its native window class to the newer
''' rich edit control when Msftedit.dll loads, and a licensing wrapper around the Cryptlex
''' LexActivator API. The licensing class picks one product from bit flags in the first
''' dash-separated part of the serial and hands that product's data and id to LexActivator. It then
''' activates, checks or deactivates the license and falls back to a trial. Results are kept in
''' private flags and a status text that callers read through IsValid, IsTrial, IsExpired and
''' Status, and the serial, user name and email are persisted through RegPutValue and RegGetValue.
''' </summary>
Public Class RichEditEx
    Inherits System.Windows.Forms.RichTextBox
    Private ModHnd As IntPtr = IntPtr.Zero

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' WinForms reads CreateParams when it creates the window handle, so the class name
            ' swap below takes effect before the native control exists.
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams

            'Load Msftedit.dll so that the Richedit 5.0 window classes are available
            ModHnd = UnsafeNativeMethods.LoadLibrary("Msftedit.dll")

            ' When the library does not load the class name is left alone and the control stays a
            ' standard RichTextBox.
            If ModHnd <> IntPtr.Zero Then
                'Richedit 5.0 unicode classname is "RICHEDIT50W" and Richedit 5.0 ansi classname is "RICHEDIT50A"
                If System.Runtime.InteropServices.Marshal.SystemDefaultCharSize = 1 Then
                    cp.ClassName = "RichEdit50A"
                Else
                    cp.ClassName = "RichEdit50W"
                End If
            End If

            Return cp
        End Get
    End Property

    Private Class UnsafeNativeMethods
        Public Sub New()
            '   Default constructor
        End Sub

        ''' <summary>
        ''' CharSet Auto marshals the library name to the ANSI or wide LoadLibrary entry that
        ''' matches the platform.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
        Public Shared Function LoadLibrary(ByVal libname As String) As IntPtr
        End Function
    End Class
End Class

Public Class SupExtRegister
    Dim m_Serial As String = ""
    Dim m_UserName As String = ""
    Dim m_Email As String = ""
    Dim m_RegKey As String = ""
    Dim m_ProductData As String = ""

    Dim m_ProductKey As String = ""

    Dim m_Status As String = ""

    Dim m_IsValid As Boolean = False
    Dim m_IsTrial As Boolean = False
    Dim m_IsExpired As Boolean = False
    ''' <summary>
    ''' Set once Validate has run its Init and dialog sequence, so later Validate calls only
    ''' re-evaluate the flags.
    ''' </summary>
    Dim m_IsValidated As Boolean = False
    Dim m_DaysRemaining As Integer = 0

    ''' <summary>
    ''' Both getter and setter trim, so stray spaces in a typed serial never reach ProductBits or
    ''' LexActivator, and values that Load puts straight into the fields are trimmed on read.
    ''' </summary>
    Public Property SerialNumber() As String
        Get
            SerialNumber = Trim(m_Serial)
        End Get
        Set(ByVal Value As String)
            m_Serial = Trim(Value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            UserName = Trim(m_UserName)
        End Get
        Set(ByVal Value As String)
            m_UserName = Trim(Value)
        End Set
    End Property

    Public Property Email() As String
        Get
            Email = Trim(m_Email)
        End Get
        Set(ByVal Value As String)
            m_Email = Trim(Value)
        End Set
    End Property

    ''' <summary>
    ''' Value name under which Store keeps the serial; the Init...ProductInfo methods set it, so it
    ''' follows the product chosen from the serial.
    ''' </summary>
    Public Property RegKey As String
        Get
            Return m_RegKey
        End Get
        Set(value As String)
            m_RegKey = value
        End Set
    End Property

    Public Property ProductKey As String
        Get
            Return m_ProductKey
        End Get
        Set(ByVal Value As String)
            m_ProductKey = Value
        End Set
    End Property

    Public Property ProductData() As String
        Get
            Return m_ProductData
        End Get
        Set(ByVal Value As String)
            m_ProductData = Value
        End Set
    End Property
    ''' <summary>
    ''' Each Init...ProductInfo method only fills RegKey, ProductData and ProductKey for one product
    ''' and returns True; nothing reaches LexActivator until InitProductInfo.
    ''' </summary>
    Public Function InitMapworksProductInfo() As Boolean

        RegKey = "2026_MAPWORKS"

        '' This product data is created by calling the API ActivateProductData with the ProductKey and ProductData from the web entity Product>Data
        ProductData = "YOUR_MAPWORKS_PRODUCT_DATA"
        ProductKey = "YOUR_MAPWORKS_PRODUCT_ID"

        Return True

    End Function
    Public Function InitToolpacProductInfo() As Boolean

        RegKey = "2026_TOOLPAC"

        '' This product data is created by calling the API ActivateProductData with the ProductKey and ProductData from the web entity Product>Data
        ProductData = "YOUR_TOOLPAC_PRODUCT_DATA"
        ProductKey = "YOUR_TOOLPAC_PRODUCT_ID"

        Return True

    End Function

    Public Function InitXL2CADProductInfo() As Boolean

        RegKey = "2026_XL2CAD"

        '' This product data is created by calling the API ActivateProductData with the ProductKey and ProductData from the web entity Product>Data
        ProductData = "YOUR_XL2CAD_PRODUCT_DATA"
        ProductKey = "YOUR_XL2CAD_PRODUCT_ID"

        Return True

    End Function

    Public Function InitWD2CADProductInfo() As Boolean

        RegKey = "2026_WD2CAD"

        '' This product data is created by calling the API ActivateProductData with the ProductKey and ProductData from the web entity Product>Data
        ProductData = "YOUR_WD2CAD_PRODUCT_DATA"
        ProductKey = "YOUR_WD2CAD_PRODUCT_ID"

        Return True

    End Function

    Public Function InitRevitOfficeInfo() As Boolean

        RegKey = "2026_REVITOFFICE"

        '' This product data is created by calling the API ActivateProductData with the ProductKey and ProductData from the web entity Product>Data
        ProductData = "YOUR_REVITOFFICE_PRODUCT_DATA"
        ProductKey = "YOUR_REVITOFFICE_PRODUCT_ID"

        Return True

    End Function
    ''' <summary>
    ''' The five checks run in sequence without Else, so when the serial carries several product
    ''' bits the last match wins; bits 1 and 4 together select WD2CAD over Toolpac. If no bit
    ''' matches, the ProductData and ProductKey already held, empty at first, are passed on
    ''' unchanged.
    ''' </summary>
    Public Function InitProductInfo() As Boolean

        If IsToolpac() Then
            InitToolpacProductInfo()
        End If

        If IsMapworks() Then
            InitMapworksProductInfo()
        End If

        If IsXL2CAD() Then
            InitXL2CADProductInfo()
        End If

        If IsWD2CAD() Then
            InitWD2CADProductInfo()
        End If

        If IsRevitOffice() Then
            InitRevitOfficeInfo()
        End If

        ' Activate and Init call InitProductInfo before any license call, so the key, metadata and
        ' genuineness checks act on the product set here.
        Cryptlex.LexActivator.SetProductData(ProductData)
        Cryptlex.LexActivator.SetProductId(ProductKey, Cryptlex.LexActivator.PermissionFlags.LA_USER)

        Return True
    End Function

    ''' <summary>
    ''' Tries the MY_DOMAIN environment variable, then the domain of Win32_ComputerSystem via WMI,
    ''' then USERDOMAIN. An unset variable returns Nothing, which VB compares equal to an empty
    ''' string, so each fallback runs only when the step before gave nothing.
    ''' </summary>
    Function Domain() As String
        Dim strDomain As String = ""

        strDomain = Environment.GetEnvironmentVariable("MY_DOMAIN")
        If strDomain = "" Then
            Dim win32CompSystObj As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystem")
            For Each win32CompSyst As System.Management.ManagementObject In win32CompSystObj.Get()
                strDomain = win32CompSyst("domain").ToString()
            Next
        End If
        If strDomain = "" Then
            strDomain = Environment.GetEnvironmentVariable("USERDOMAIN")
        End If
        Domain = strDomain
    End Function

    ''' <summary>
    ''' Returns True when the license has no DOMAINS metadata; a LexActivatorException while reading
    ''' it is swallowed and treated the same way, leaving allDomains empty.
    ''' </summary>
    Public Function CheckDomainRestriction() As Boolean
        Dim dRet As Boolean = True
        Dim allDomains As String = ""
        Try
            allDomains = Cryptlex.LexActivator.GetLicenseMetadata("DOMAINS")
        Catch ex As Cryptlex.LexActivatorException

        End Try
        If allDomains.Length > 0 Then
            dRet = False
            Dim myDomain As String = Domain()
            ' Entries are split on commas without trimming and compared case-insensitively, so
            ' DOMAINS of corp.local,lab.local matches a machine domain of CORP.LOCAL, while an
            ' entry written with a space after the comma does not match.
            Dim allDom() As String = Split(allDomains, ",")

            Dim myindex As Integer = Array.FindIndex(allDom, Function(d As String) String.Equals(d, myDomain, StringComparison.InvariantCultureIgnoreCase))
            If myindex >= 0 Then
                dRet = True
            End If
        End If

        CheckDomainRestriction = dRet
    End Function

    ''' <summary>
    ''' Configures the product from the current serial, passes the key plus name and email metadata,
    ''' then activates. Statuses 0, expired and suspended count as success only if the domain check
    ''' passes, and success persists the entries through Store; every other path returns False with
    ''' the reason in Status.
    ''' </summary>
    Public Function Activate() As Boolean
        Try
            InitProductInfo()
            Cryptlex.LexActivator.SetLicenseKey(SerialNumber)
            Cryptlex.LexActivator.SetActivationMetadata("name", UserName)
            Cryptlex.LexActivator.SetActivationMetadata("email", Email)

            ' here we will check domain restriction
            Dim lastActStatus As Integer = Cryptlex.LexActivator.ActivateLicense()
            Select Case lastActStatus
                Case 0, Cryptlex.LexStatusCodes.LA_EXPIRED, Cryptlex.LexStatusCodes.LA_SUSPENDED
                    If CheckDomainRestriction() Then
                        m_Status = "Activation Successful :" + lastActStatus.ToString()
                        m_IsValid = True
                        Store()
                        Activate = True
                        Exit Function
                    Else
                        ' Releases the activation just made, since the machine is outside the
                        ' allowed domains.
                        Cryptlex.LexActivator.DeactivateLicense()
                        m_Status = "Error activating the license: domain restriction"
                        Activate = False
                        Exit Function
                    End If
                Case Else
                    m_Status = "Error activating the license: " + lastActStatus.ToString()
            End Select

        Catch ex As Cryptlex.LexActivatorException
            m_Status = "Error code: " + ex.Code.ToString + " Error message: " + ex.Message
        End Try
            Activate = False
    End Function

    ''' <summary>
    ''' On LA_OK the object is re-initialised through Init, which reloads the stored entries and may
    ''' start or report a trial, so the flags reflect the state after deactivation.
    ''' </summary>
    Public Function Deactivate() As Boolean
        Dim lReturnCode As Integer = -1

        Try
            lReturnCode = Cryptlex.LexActivator.DeactivateLicense()

            If lReturnCode = Cryptlex.LexStatusCodes.LA_OK Then
                m_Status = "License deactivated successfully"
                Init()
                Deactivate = True
                Exit Function

            Else
                m_Status = "Error deactivating license: " + lReturnCode.ToString
            End If

        Catch ex As Cryptlex.LexActivatorException
            m_Status = "Error code: " + ex.Code.ToString + " Error message: " + ex.Message
        End Try
        m_IsValid = False
        Deactivate = False
    End Function

    Public Function Status() As String
        Status = m_Status
    End Function


    Public Function IsTrial() As Boolean
        Return m_IsTrial
    End Function

    Public Function IsExpired() As Boolean
        Return m_IsExpired
    End Function

    Public Function IsValid() As Boolean
        Return m_IsValid
    End Function

    ''' <summary>
    ''' Load runs before InitProductInfo because the product is chosen from the serial's bits. An
    ''' activated genuine license is checked first; otherwise a trial is checked, started when
    ''' needed, and reported. Returns True only for an activated license or a running trial.
    ''' </summary>
    Public Function Init() As Boolean
        Dim lReturnCode As Integer = -1
        Dim lExpDate As UInteger

        Try
            Load()
            InitProductInfo()

            ' Current time in seconds since the Unix epoch, the scale the expiry dates are
            ' subtracted on.
            Dim useconds As Long = DateTime.UtcNow.Subtract(New DateTime(1970, 1, 1)).TotalSeconds()

            lReturnCode = Cryptlex.LexActivator.IsLicenseGenuine()

            Select Case lReturnCode
                Case Cryptlex.LexStatusCodes.LA_OK, Cryptlex.LexStatusCodes.LA_EXPIRED, Cryptlex.LexStatusCodes.LA_SUSPENDED, Cryptlex.LexStatusCodes.LA_GRACE_PERIOD_OVER
                    lExpDate = Cryptlex.LexActivator.GetLicenseExpiryDate

                    ' Seconds to expiry divided by 86400 give the days left; an expiry 864000
                    ' seconds after now gives 10.
                    m_DaysRemaining = CInt(lExpDate - useconds) / (24 * 60 * 60)

                    m_Status = "License genuinely activated! Activation Status: " + lReturnCode.ToString
                    m_IsValid = True
                    m_IsTrial = False
                    m_IsExpired = False

                    Init = True
                    Exit Function
                Case Else
            End Select

            lReturnCode = Cryptlex.LexActivator.IsTrialGenuine()
            ' A failed check or an expired trial triggers ActivateTrial, whose result replaces the
            ' code tested below; other codes go straight to those tests.
            If lReturnCode = Cryptlex.LexStatusCodes.LA_FAIL _
                OrElse lReturnCode = Cryptlex.LexStatusCodes.LA_TRIAL_EXPIRED _
            Then
                lReturnCode = Cryptlex.LexActivator.ActivateTrial()
            End If

            If lReturnCode = Cryptlex.LexStatusCodes.LA_OK Then
                Dim trialExpDate As UInteger = Cryptlex.LexActivator.GetTrialExpiryDate

                m_DaysRemaining = CInt(trialExpDate - useconds) / (24 * 60 * 60)

                m_Status = "Trial period! Days left: " + m_DaysRemaining.ToString
                m_IsTrial = True
                m_IsExpired = False
                m_IsValid = False

                Init = True
                Exit Function
            ElseIf lReturnCode = Cryptlex.LexStatusCodes.LA_TRIAL_EXPIRED Then
                m_IsTrial = True
                m_IsValid = False
                m_IsExpired = True
                m_Status = "Trial has expired!"
            Else
                m_Status = "Trial has not started or has been tampered: " + lReturnCode.ToString
            End If

        Catch ex As Cryptlex.LexActivatorException
            m_Status = "Error code: " + ex.Code.ToString + " Error message: " + ex.Message
        End Try

        Init = False
    End Function
    ''' <summary>
    ''' The serial goes under the product-specific RegKey inside Serials, while UserName and Email
    ''' share one entry across all products.
    ''' </summary>
    Public Function Store() As Boolean
        RegPutValue("", "Serials", m_RegKey, m_Serial)

        RegPutValue("", "Serials", "UserName", m_UserName)

        RegPutValue("", "Serials", "Email", m_Email)

        Store = True
    End Function

    ''' <summary>
    ''' Reads back what Store wrote, passing an empty default for each; the serial comes from the
    ''' value named by the current m_RegKey.
    ''' </summary>
    Public Function Load() As Boolean

        m_Serial = RegGetValue("", "Serials", m_RegKey, "")

        m_UserName = RegGetValue("", "Serials", "UserName", "")

        m_Email = RegGetValue("", "Serials", "Email", "")

        Load = True

    End Function

    ''' <summary>
    ''' Converts the first dash-separated part of the serial to an integer, requires its upper 16
    ''' bits to equal 214 and returns the lower 16 bits as product flags, otherwise 0. A first part
    ''' of 14024737 is 214 × 65536 + 33, giving flags 33, which selects Toolpac (1) and Mapworks
    ''' (32).
    ''' </summary>
    Public Function ProductBits() As Integer
        Dim strRet As String()
        Dim lRet As Integer
        Dim lFlag As Integer

        strRet = Split(SerialNumber, "-")
        lRet = 0

        If (strRet.Length > 0) Then
            lRet = GenStrings.ToInteger(strRet(0))
        End If

        lFlag = (lRet >> 16)

        If (lFlag <> 214) Then
            ProductBits = 0
            Exit Function
        End If

        lRet = (lRet And 65535)

        ProductBits = lRet
    End Function

    ''' <summary>
    ''' Each Is... test masks one flag from ProductBits: 1 Toolpac, 2 XL2CAD, 4 WD2CAD, 32 Mapworks,
    ''' 256 RevitOffice; a nonzero result converts to True.
    ''' </summary>
    Public Function IsMapworks() As Boolean
        If (ProductBits() And 32) Then
            IsMapworks = True
        Else
            IsMapworks = False
        End If
    End Function

    Public Function IsToolpac() As Boolean
        If (ProductBits() And 1) Then
            IsToolpac = True
        Else
            IsToolpac = False
        End If
    End Function

    Public Function IsXL2CAD() As Boolean
        If (ProductBits() And 2) Then
            IsXL2CAD = True
        Else
            IsXL2CAD = False
        End If
    End Function

    Public Function IsWD2CAD() As Boolean
        If (ProductBits() And 4) Then
            IsWD2CAD = True
        Else
            IsWD2CAD = False
        End If
    End Function

    Public Function IsRevitOffice() As Boolean
        If (ProductBits() And 256) Then
            IsRevitOffice = True
        Else
            IsRevitOffice = False
        End If
    End Function

    ''' <summary>
    ''' About is late bound and must expose ShowDialog. On the first call Init runs, the dialog
    ''' appears when there is no valid license or only a trial, and Init runs again so an activation
    ''' made in the dialog is picked up.
    ''' </summary>
    Public Function Validate(About As Object) As Boolean
        If Me.m_IsValidated = False Then
            Init()
            If (Me.IsValid() = False) Or Me.IsTrial() Then
                About.ShowDialog()
            End If
            Init()
            m_IsValidated = True
        End If

        ' A running trial passes, an invalid or expired state fails, and a valid non-expired
        ' license passes.
        If (Me.IsTrial() And Me.IsExpired() = False) Then
            Validate = True
        ElseIf Me.IsValid = False Or Me.IsExpired() Then
            Validate = False

        Else
            Validate = True
        End If
    End Function

End Class
