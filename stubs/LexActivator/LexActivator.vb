' Stand-in for Cryptlex LexActivator (the licence service; not rebuilt): only what WD2CAD's
' SupExtRegister calls. It stands in for a licence server that always refuses: no licence is
' genuine, no trial is genuine or starts, activation and deactivation fail, metadata is missing.
' No key, setting or date makes it answer OK.

Namespace Cryptlex

    ' ====================================================================
    ' Status codes (the stand-in's own numbers; 0 is OK, as the caller tests)
    ' ====================================================================
    Public Class LexStatusCodes
        Public Const LA_OK As Integer = 0
        Public Const LA_FAIL As Integer = 1
        Public Const LA_EXPIRED As Integer = 2
        Public Const LA_SUSPENDED As Integer = 3
        Public Const LA_GRACE_PERIOD_OVER As Integer = 4
        Public Const LA_TRIAL_EXPIRED As Integer = 5
        ' The stand-in's answer to every request: the licence (or trial) is not activated.
        Public Const LA_E_NOT_ACTIVATED As Integer = 6
    End Class

    Public Class LexActivatorException
        Inherits System.Exception

        Public ReadOnly Property Code As Integer

        Public Sub New(ErrCod As Integer, ErrMsg As String)
            MyBase.New(ErrMsg)
            Code = ErrCod
        End Sub
    End Class

    ' ====================================================================
    ' LexActivator: settings are taken and ignored, every check refuses
    ' ====================================================================
    Public Class LexActivator

        Public Enum PermissionFlags As UInteger
            LA_USER = 1
        End Enum

        Public Shared Sub SetProductData(ProductData As String)
        End Sub

        Public Shared Sub SetProductId(ProductId As String, Flags As PermissionFlags)
        End Sub

        Public Shared Sub SetLicenseKey(LicenseKey As String)
        End Sub

        Public Shared Sub SetActivationMetadata(MetKey As String, MetVal As String)
        End Sub

        Public Shared Function ActivateLicense() As Integer
            Return LexStatusCodes.LA_E_NOT_ACTIVATED
        End Function

        Public Shared Function DeactivateLicense() As Integer
            Return LexStatusCodes.LA_E_NOT_ACTIVATED
        End Function

        Public Shared Function IsLicenseGenuine() As Integer
            Return LexStatusCodes.LA_E_NOT_ACTIVATED
        End Function

        ' Not genuine: the caller then asks for a trial, which ActivateTrial refuses.
        Public Shared Function IsTrialGenuine() As Integer
            Return LexStatusCodes.LA_FAIL
        End Function

        Public Shared Function ActivateTrial() As Integer
            Return LexStatusCodes.LA_E_NOT_ACTIVATED
        End Function

        ' Unix seconds; no licence or trial, so none.
        Public Shared Function GetLicenseExpiryDate() As UInteger
            Return 0
        End Function

        Public Shared Function GetTrialExpiryDate() As UInteger
            Return 0
        End Function

        Public Shared Function GetLicenseMetadata(MetKey As String) As String
            Throw New LexActivatorException(LexStatusCodes.LA_E_NOT_ACTIVATED, "License metadata not found: " & MetKey)
        End Function

    End Class

End Namespace
