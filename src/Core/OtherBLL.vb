Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    Public Class IndentBLL
        ' The settings of the signed-in user's hospital.
        Public Function GetHospitalSettings() As HospitalSettingsDto
            ' The hospital code comes from the session set at sign-in. When no hospital row
            ' matches, Execute gives Nothing and CInt turns that into 0.
            Return New HospitalSettingsDto With {.HospitalDecimal = CInt(ClassDbFunctions.Execute("SELECT mhc_decimal FROM hospital WHERE mhc_code = @p0", HttpContext.Current.Session("HoCode")))}
        End Function
    End Class

    Public Class BillingBLL
        Public Function GetHospital(ByVal hoCode As String) As DataTable
            ' The upper-case aliases are the column names the readers index.
            Return ClassDbFunctions.GetTable("SELECT mhc_code AS ""MHC_CODE"", mhc_desc AS ""MHC_DESC"" FROM hospital WHERE mhc_code = @p0", hoCode)
        End Function
    End Class

    Public Class SettingsBLL
        Public Function GetFinancialYear(ByVal day As Date) As String
            ' BETWEEN includes both ends, so a day equal to fy_from or fy_to falls in that year.
            Return CStr(ClassDbFunctions.Execute("SELECT fy_code FROM fin_year WHERE @p0::date BETWEEN fy_from AND fy_to", day))
        End Function
    End Class

    Public Class MenuBLL
        ' The menu items of a module granted to the user in the hospital.
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String, ByVal moduleCode As String, ByVal menuType As String, ByVal menuId As String) As DataTable
            ' The rows carry only the menu item ids.
            Return ClassDbFunctions.GetTable("SELECT cmenu_uniqueid AS ""CMENU_UNIQUEID"" FROM menu_rights WHERE mr_mhcode = @p0 AND mr_uscode = @p1 AND mr_module = @p2", hoCode, userCode, moduleCode)
        End Function
    End Class

    Public Class CashCloseBLL
        Public Sub UpdateVerification(ByVal userCode As String, ByVal cmcSlno As String, ByVal flag As String, ByVal hoCode As String)
            ' An empty serial number means no cash close was loaded, so nothing is updated.
            If cmcSlno = "" Then Return
            ' The hospital condition keeps a close of another hospital from being verified even
            ' when its serial matches. @p0 goes to cmc_verified_by and @p2 to the flag.
            ClassDbFunctions.Execute("UPDATE cash_close SET cmc_verified = @p2, cmc_verified_by = @p0 WHERE cmc_slno = @p1 AND cmc_mhcode = @p3", userCode, CInt(cmcSlno), flag, hoCode)
        End Sub
    End Class

End Namespace
