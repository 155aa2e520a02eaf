Option Compare Text

' The licence values that LicenceMgt.GetLicenceMode is compared with. A mode is the feature bits the
' licence service granted (see LicenceMgt), so all these enums share one number space:
'   1 text tools, 2 core tools, 4 trial, 8 standard tools, 16 library, 32 power tools,
'   64 and 128 advanced tools, 512 business (corporate) licence.
' The tiers that the code names by number are 0 (no licence), 1 (text only), 10, 26, 58, 250 and 512.

''' <summary>
''' Feature sets of licenceFeatures. None is the unlicensed value (CheckCoreAuthorised lets the
''' activation commands run only at or below it); Power, Developer and Enterprise carry the power
''' ribbon (GetCustomUI drops the REMOVE_POWER blocks for them).
''' </summary>
Public Enum LicenceMods
    None = 0
    Power = 58
    Developer = 250
    Enterprise = 512
End Enum

''' <summary>
''' The states without a full licence (Config hides the log options for them): no licence, the
''' text-only starter, and a licence revoked by TerminateAccessIfOverdue after its end date.
''' </summary>
Public Enum LicenceState
    StarterExpired = -1
    None = 0
    Starter = 1
End Enum

Namespace Features
    ''' <summary>
    ''' The licence kinds that may show and edit the shortcut list (the shortcut tiers of
    ''' LicenceMgt.LicenceMode: BusinessSolutions, Plus and Pro); Full also keeps hidden buttons
    ''' enabled. This enum lives in QuaveVan.Features (imported by AddinCore.vb, its only user): in
    ''' the root namespace its name would hide the field LicenceMgt.licenceType that LicenceInfo.vb
    ''' uses unqualified.
    ''' </summary>
    Public Enum LicenceType
        Pharma = 58
        Created = 250
        Full = 512
    End Enum
End Namespace
