Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Reads and writes petty cash entries; each Db.Scalar call opens and closes its own
    ''' connection, while SaveBillPettyCash and BillPettyCashDetails open one themselves.
    ''' </summary>
    Public Class BillPettyCashBLL

        ''' <summary>The outlet's current work date, as dd/MM/yyyy; "" when the outlet has none.</summary>
        Public Function GetWorkDate(outletCode As String, hoCode As String) As String
            ' If covers no row, where ExecuteScalar gives Nothing; a NULL work date comes back as
            ' DBNull, whose ToString is also empty.
            Return If(Db.Scalar("SELECT DATE_FORMAT(Ou_WorkDate, '%d/%m/%Y') FROM outlet WHERE Ou_Code = @outlet AND Ou_Mhcode = @ho",
                                "@outlet", outletCode, "@ho", hoCode), "").ToString()
        End Function

        ''' <summary>The next petty cash number of the outlet.</summary>
        Public Function GetBillPettyCashNo(outletCode As String) As String
            ' IFNULL makes an outlet's first entry number 1; otherwise it is one past the outlet's
            ' highest Pc_No, e.g. 7 after 6.
            Return Db.Scalar("SELECT IFNULL(MAX(Pc_No), 0) + 1 FROM bill_petty_cash WHERE Ou_Code = @outlet", "@outlet", outletCode).ToString()
        End Function

        ''' <summary>A new serial for the head office and year: head office, year and a running number.</summary>
        Public Function GenerateBillPettySlno(year As String, hoCode As String) As String
            Dim prefix As String = hoCode & year
            ' SUBSTRING starts right after the prefix, so only the running number is cast: for
            ' hoCode "HO1" and year "Y1" the prefix is "HO1Y1", start is 6, and "HO1Y1000041"
            ' yields 41.
            Dim last As Object = Db.Scalar("SELECT MAX(CAST(SUBSTRING(Pcc_Slno, @start) AS UNSIGNED)) FROM bill_petty_cash WHERE Pcc_Mhcode = @ho AND Pcc_Slno LIKE CONCAT(@prefix, '%')",
                                           "@start", prefix.Length + 1, "@ho", hoCode, "@prefix", prefix)
            ' MAX over no rows is DBNull, giving 0 + 1; the number is padded to six digits, so 41
            ' becomes "HO1Y1000042", and it grows past six digits only beyond 999999.
            Return prefix & (If(IsDBNull(last), 0, CLng(last)) + 1).ToString("000000")
        End Function

        ''' <summary>Writes an entry in one transaction: mode S inserts it, E updates it, D sets its cancel mark; E and D also write the log row. True when written.</summary>
        Public Function SaveBillPettyCash(dto As Core.BillPettyCashDto, applog As Core.ApplogDto, mode As String) As Boolean
            ' Leaving the Using block without Commit, as each Return False does, disposes the
            ' transaction uncommitted, so nothing from that call is kept.
            Using con As MySqlConnection = Db.Open(), tran As MySqlTransaction = con.BeginTransaction()
                Dim cmd As MySqlCommand
                Select Case mode
                    Case "S"
                        cmd = Db.Command(con, "INSERT INTO bill_petty_cash (Pcc_Slno, Pc_No, Pcd_Date, Pcc_Type, Pcn_Amount, Pcc_Desc, Pcc_Cancel, Us_Code, Cn_Code, Ou_Code, Pcc_Mhcode) " &
                                         "VALUES (@slno, @no, @date, @type, @amount, @desc, @cancel, @user, @counter, @outlet, @ho)",
                                         "@slno", dto.Pcc_Slno, "@no", dto.Pc_No, "@date", dto.Pcd_Date, "@type", dto.Pcc_Type, "@amount", dto.Pcn_Amount, "@desc", dto.Pcc_Desc,
                                         "@cancel", dto.Pcc_Cancel, "@user", dto.Us_Code, "@counter", dto.Cn_Code, "@outlet", dto.Ou_Code, "@ho", dto.Pcc_Mhcode)
                    Case "E"
                        cmd = Db.Command(con, "UPDATE bill_petty_cash SET Pcc_Type = @type, Pcn_Amount = @amount, Pcc_Desc = @desc, Cn_Code = @counter, Ou_Code = @outlet WHERE Pcc_Slno = @slno",
                                         "@type", dto.Pcc_Type, "@amount", dto.Pcn_Amount, "@desc", dto.Pcc_Desc, "@counter", dto.Cn_Code, "@outlet", dto.Ou_Code, "@slno", dto.Pcc_Slno)
                    Case "D"
                        cmd = Db.Command(con, "UPDATE bill_petty_cash SET Pcc_Cancel = @cancel WHERE Pcc_Slno = @slno", "@cancel", dto.Pcc_Cancel, "@slno", dto.Pcc_Slno)
                    ' An unknown mode writes nothing and reports failure.
                    Case Else
                        Return False
                End Select
                ' Commands from Db.Command are not bound to the transaction, so each must be given
                ' it before running.
                cmd.Transaction = tran
                ' Zero affected rows, e.g. mode E or D with a serial that doesn't exist, returns
                ' before the log row is written.
                If cmd.ExecuteNonQuery() = 0 Then Return False
                ' New entries get no log row; only edits and cancels are logged, in the same
                ' transaction as the change.
                If mode <> "S" Then
                    cmd = Db.Command(con, "INSERT INTO app_log (APC_MODULE, APC_DOCNO, APD_DOCDATE, APC_TYPE, APC_BEFORE, APC_ACTION, APC_AFTER, PT_NO, US_CODE, CREATED_US_CODE, APC_MHCODE, APC_REASON) " &
                                     "VALUES (@module, @docno, @docdate, @type, @before, @action, @after, @ptno, @user, @createdby, @ho, @reason)",
                                     "@module", applog.APC_MODULE, "@docno", applog.APC_DOCNO, "@docdate", applog.APD_DOCDATE, "@type", applog.APC_TYPE, "@before", applog.APC_BEFORE,
                                     "@action", applog.APC_ACTION, "@after", applog.APC_AFTER, "@ptno", applog.PT_NO, "@user", applog.US_CODE, "@createdby", applog.CREATED_US_CODE,
                                     "@ho", applog.apc_mhcode, "@reason", applog.APC_REASON)
                    cmd.Transaction = tran
                    ' Its row count isn't checked; an exception here leaves the transaction
                    ' uncommitted.
                    cmd.ExecuteNonQuery()
                End If
                ' Commit comes only after both statements ran, so the change and its log row are
                ' kept together.
                tran.Commit()
                Return True
            End Using
        End Function

        ''' <summary>The entry with that serial, its date as dd/MM/yyyy.</summary>
        Public Function BillPettyCashDetails(pccSlno As String) As DataTable
            Dim dt As New DataTable()
            Using con As MySqlConnection = Db.Open()
                Dim cmd As MySqlCommand = Db.Command(con, "SELECT Pcc_Slno, Pc_No, DATE_FORMAT(Pcd_Date, '%d/%m/%Y') AS Pcd_Date, Pcc_Type, Pcn_Amount, Pcc_Desc, Pcc_Cancel, Us_Code " &
                                                     "FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", pccSlno)
                ' An unknown serial gives an empty table with the selected columns; Pcd_Date
                ' arrives as text, not as a Date.
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

        ''' <summary>How many day-close records the counter, outlet and user have for the date.</summary>
        Public Function GetBillDayClose(pccSlno As String, counterCode As String, outletCode As String, userCode As String, day As Date) As Integer
            ' day.Date drops the time of day so only the calendar date is compared; the count is 0
            ' when the day isn't closed.
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM day_close WHERE Cn_Code = @counter AND Ou_Code = @outlet AND Us_Code = @user AND Dc_Date = @day",
                                  "@counter", counterCode, "@outlet", outletCode, "@user", userCode, "@day", day.Date))
        End Function

    End Class

End Namespace
