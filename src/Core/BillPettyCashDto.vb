Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>One petty cash entry (table bill_petty_cash).</summary>
    Public Class BillPettyCashDto
        ''' <summary>
        ''' Serial built by GenerateBillPettySlno from head office, year and a six-digit running
        ''' number; mode E and D updates find the row by it.
        ''' </summary>
        Public Property Pcc_Slno As String
        Public Property Pc_No As String
        Public Property Pcd_Date As Date
        Public Property Pcc_Type As String
        Public Property Pcn_Amount As Decimal
        Public Property Pcc_Desc As String
        ''' <summary>
        ''' Only mode D rewrites this; the tests expect "C" after a cancel.
        ''' </summary>
        Public Property Pcc_Cancel As String
        Public Property Us_Code As String
        Public Property Cn_Code As String
        Public Property Ou_Code As String
        Public Property Pcc_Mhcode As String
    End Class

End Namespace
