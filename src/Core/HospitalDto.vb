Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>One hospital (table hospital).</summary>
    Public Class HospitalDto
        ''' <summary>Number of decimals shown for amounts.</summary>
        Public Property HospitalDecimal As Integer
    End Class

    ''' <summary>The hospital's settings.</summary>
    Public Class HospitalSettingsDto
    End Class

    ''' <summary>Filter for a Retrieve; empty takes all rows.</summary>
    Public Class Criteria
    End Class

End Namespace
