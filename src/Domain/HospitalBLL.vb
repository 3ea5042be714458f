Namespace Cylaza.Sysatro.CAS.Domain

    Public Class HospitalBLL

        ''' <summary>The hospitals.</summary>
        Public Function Retrieve(cr As Core.Criteria) As List(Of Core.HospitalDto)
            Dim list As New List(Of Core.HospitalDto)
            ' Reads only Hp_Decimal, in Hp_Code order; GetInt32 needs a non-NULL value in each
            ' row.
            Using con As MySqlConnection = Db.Open(), reader As MySqlDataReader = Db.Command(con, "SELECT Hp_Decimal FROM hospital ORDER BY Hp_Code").ExecuteReader()
                While reader.Read()
                    ' One DTO per row, holding just the decimal count.
                    list.Add(New Core.HospitalDto With {.HospitalDecimal = reader.GetInt32(0)})
                End While
            End Using
            ' Empty when the table has no rows.
            Return list
        End Function

    End Class

End Namespace
