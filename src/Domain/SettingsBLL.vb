Namespace Cylaza.Sysatro.CAS.Domain

    Public Class SettingsBLL

        Public Function GetHospitalSettings() As Core.HospitalSettingsDto
            Return New Core.HospitalSettingsDto()
        End Function

        ''' <summary>The code of the financial year that holds the date; "" when none does.</summary>
        Public Function GetFinancialYear(day As Date) As String
            Return If(Db.Scalar("SELECT Fy_Code FROM financial_year WHERE @day BETWEEN Fy_From AND Fy_To", "@day", day.Date), "").ToString()
        End Function

    End Class

End Namespace
