Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Holds only the code that HospitalBLL.Retrieve reads from MH_CODE.
    ''' </summary>
    Public Class HospitalDto
        Public Property HospitalCode As String
    End Class

    ''' <summary>A physical folder that patients may see, with the portal user who permitted it.</summary>
    Public Class PortalAttachmentsDTO
        ''' <summary>
        ''' Written to PHY_SLNO of PORTALATTACHMENT, holding the folder number as text.
        ''' </summary>
        Public Property FileNumber As String
        Public Property UserCode As String
    End Class

    ''' <summary>A payment gateway of a hospital. Mode "N" adds it, "E" edits gateway Pg_Slno.</summary>
    Public Class PortalPGSettingsDTO
        ''' <summary>
        ''' With anything other than N or E, nothing is stored after the duplicate-name check, and
        ''' the save returns False.
        ''' </summary>
        Public Property Mode As String
        ''' <summary>
        ''' Read only when Mode is E. A new gateway uses -1 in its place.
        ''' </summary>
        Public Property Pg_Slno As String
        Public Property MultiHospitalCode As String
        Public Property Pg_Name As String
        Public Property Pg_MerchantId As String
        Public Property Pg_SaltKey As String
        Public Property Pg_BaseUrl As String
        Public Property Pg_ServiceProvider As String
        Public Property Pg_SuccessUrl As String
        Public Property Pg_FailureUrl As String
        ''' <summary>
        ''' As with every text field of these classes, empty text here is stored as NULL.
        ''' </summary>
        Public Property Pg_Active As String
    End Class

    ''' <summary>A hospital's portal settings. Mode "S" stores new settings, "U" updates them.</summary>
    Public Class PortalGenSettingsDTO
        ''' <summary>
        ''' S inserts the settings row and any other value updates it. An update with no stored row
        ''' saves nothing and returns False.
        ''' </summary>
        Public Property Mode As String
        Public Property MultiHospitalCode As String
        ''' <summary>
        ''' GracePeriod, NoofValidDigits and the Decimal amounts are numbers, so they are never
        ''' turned into NULL the way empty text is; 0 is stored as 0.
        ''' </summary>
        Public Property GracePeriod As Integer
        Public Property UserCode As String
        Public Property NewUser As String
        ''' <summary>
        ''' AdvbookDays and Location are written to the hospital's MULTIHOSPITAL row, not to
        ''' PORTALSETTINGS.
        ''' </summary>
        Public Property AdvbookDays As String
        Public Property LabResult As String
        Public Property DonorRegistration As String
        Public Property TreatmentView As String
        Public Property OuCode As String
        Public Property DoCode As String
        Public Property PackageRequired As String
        Public Property LabBillingOutletCode As String
        Public Property EnableRadResult As String
        Public Property EnableTabularView As String
        Public Property EnableFileAttachments As String
        Public Property ResultViewAfterDrView As String
        Public Property OPCounterCode As String
        Public Property Location As String
        Public Property AllowDistributedDB As String
        Public Property AllowOTPGeneration As String
        Public Property AllowInsValidation As String
        ''' <summary>
        ''' Read only when EnableFileAttachments is Y, and then it replaces every stored
        ''' PORTALATTACHMENT row.
        ''' </summary>
        Public Property ListOfAttachments As List(Of PortalAttachmentsDTO)
        Public Property EnableMobileNoValidation As String
        Public Property NoofValidDigits As Integer
        Public Property DefCountryCode As String
        Public Property Payment As String
        Public Property AdvBookingProcedure As String
        Public Property AdvBookingAmt As Decimal
        Public Property ConsultationProcedure As String
        Public Property ConsultationAmt As Decimal
        Public Property RegistrationProcedure As String
        Public Property RegistrationAmt As Decimal
        Public Property FeeAmt As Decimal
        Public Property GateWay As String
        Public Property PaymentGatewayCode As String
        Public Property PaymentGatewayName As String
        ''' <summary>
        ''' Starts as N, so a save that never sets it stores N rather than NULL.
        ''' </summary>
        Public Property DefaultHospital As String = "N"
    End Class

End Namespace
