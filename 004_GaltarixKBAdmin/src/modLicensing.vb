' Activates the runtime licenses of the OCR, image, project, document and page and zone
' recognition components. Each activation sits in its own Try block. If one component fails, its
' localized message from GetLicenseError is shown through dlgErrorMessage, and the remaining
' components are still attempted. The function returns True in every case, so callers cannot tell
' from the result whether any activation failed.
Imports Galtarix.Shared

Module modLicensing


    ''' <summary>
    ''' Each block creates a licensing object only to call ActivateLicense with the same company and
    ''' user values, and the object is not kept afterwards.
    ''' </summary>
    Friend Function InitComponent_Licensing() As Boolean
        'FRE license
        Try
            Dim license As Galtarix.Memphis.FR.MpsOCRFRLicensing
            license = New Galtarix.Memphis.FR.MpsOCRFRLicensing
            license.ActivateLicense("<LICENSE_COMPANY>", "<LICENSE_USER>", "", 0)
        Catch exc As Exception
            ' The LicenseError value selects the resource message, here ErrorFRLic, which is shown
            ' beside the exception.
            dlgErrorMessage.ShowErrorEx(exc, "", GetLicenseError(LicenseError.FRLic), False)
        End Try

        'Image license
        Try
            Dim license As Galtarix.Cascade.Image.CscImageLicensing
            license = New Galtarix.Cascade.Image.CscImageLicensing
            license.ActivateLicense("<LICENSE_COMPANY>", "<LICENSE_USER>", "", 0)
        Catch exc As Exception
            dlgErrorMessage.ShowErrorEx(exc, "", GetLicenseError(LicenseError.ImageLic), False)
        End Try

        'Project license
        Try
            Dim license As Galtarix.Cascade.Project.CscProjectLicensing
            license = New Galtarix.Cascade.Project.CscProjectLicensing
            license.ActivateLicense("<LICENSE_COMPANY>", "<LICENSE_USER>", "", 0)
        Catch exc As Exception
            dlgErrorMessage.ShowErrorEx(exc, "", GetLicenseError(LicenseError.ProjectLic), False)
        End Try

        'XDoc license
        Try
            Dim license As Galtarix.Cascade.XDoc.CscXDocLicensing
            license = New Galtarix.Cascade.XDoc.CscXDocLicensingClass
            license.ActivateLicense("<LICENSE_COMPANY>", "<LICENSE_USER>", "", 0)
        Catch exc As Exception
            dlgErrorMessage.ShowErrorEx(exc, "", GetLicenseError(LicenseError.XDocLic), False)
        End Try

        'PageRecog license
        Try
            Dim license As Galtarix.Memphis.Forms.MpsPageRecognizing
            license = New Galtarix.Memphis.Forms.MpsPageRecognizingClass
            license.ActivateLicense("<LICENSE_COMPANY>", "<LICENSE_USER>", "", 0)
        Catch exc As Exception
            dlgErrorMessage.ShowErrorEx(exc, "", GetLicenseError(LicenseError.PageRecogLic), False)
        End Try

        'ZoneRecog license
        Try
            Dim license As Galtarix.Memphis.Forms.MpsZoneRecognizing
            license = New Galtarix.Memphis.Forms.MpsZoneRecognizingClass
            license.ActivateLicense("<LICENSE_COMPANY>", "<LICENSE_USER>", "", 0)
        Catch exc As Exception
            dlgErrorMessage.ShowErrorEx(exc, "", GetLicenseError(LicenseError.ZoneRecogLic), False)
        End Try

        ' Reached even when every activation above threw, because each Catch only reports the
        ' error.
        Return True

    End Function

End Module
