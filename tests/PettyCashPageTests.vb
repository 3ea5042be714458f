''' <summary>What a signed-in user does on the petty cash page, as the browser sends it.</summary>
Public Class PettyCashPageTests

    ''' <summary>
    ''' Converts a scalar result to Integer; it also reads a single Pc_No, not only counts.
    ''' </summary>
    Private Shared Function Count(sql As String, ParamArray nameValues() As Object) As Integer
        Return CInt(Site.Query(sql, nameValues))
    End Function

    <Fact>
    Public Sub Opening_ShowsWorkDateNextNumberAndZeroAmount()
        Dim site As New Site()
        site.Open()
        ' Expected values come from the same queries the BLL runs, for outlet OU1, which Site
        ' signs in with.
        Assert.Equal(CStr(Site.Query("SELECT DATE_FORMAT(Ou_WorkDate, '%d/%m/%Y') FROM outlet WHERE Ou_Code = 'OU1'")), site.Label("lblDate"))
        Assert.Equal(CStr(Site.Query("SELECT IFNULL(MAX(Pc_No), 0) + 1 FROM bill_petty_cash WHERE Ou_Code = 'OU1'")), site.Label("lblPettyNo"))
        Assert.Equal("0.00", site.Field("txtAmount"))
        ' "S" in hidEdit marks a new entry, the mode that SaveBillPettyCash inserts with.
        Assert.Equal("S", site.Field("hidEdit"))
    End Sub

    <Fact>
    Public Sub Opening_NotSignedIn_GoesToSignIn()
        ' Without sign-in, Site turns off automatic redirects, so the 302 from CheckSession and
        ' its Location are seen as sent.
        Dim response As HttpResponseMessage = New Site(signIn:=False).Open()
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("/SignIn.aspx", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub Saving_ReceiptAndPayment_StoresThemAndMovesTheNumberOn()
        Dim site As New Site()
        site.Open()
        ' The next number shown before saving; each save should take it and advance the label by
        ' one.
        Dim number As Integer = CInt(site.Label("lblPettyNo"))
        For Each mode As String In {"R", "P"}
            Dim slno As String = site.NewEntry(mode, "12.5", "Bandage roll")
            Assert.Equal(mode, Site.Query("SELECT Pcc_Type FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", slno))
            Assert.Equal(12.5D, CDec(Site.Query("SELECT Pcn_Amount FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", slno)))
            ' Count reads the entry's Pc_No here, which must equal the number shown before this
            ' save.
            Assert.Equal(number, Count("SELECT Pc_No FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", slno))
            number += 1
            Assert.Equal(CStr(number), site.Label("lblPettyNo"))
        Next
    End Sub

    ''' <summary>
    ''' An empty amount, an amount of 0.001, and a description of only a space and a quote are each
    ''' expected to be refused with the matching warning.
    ''' </summary>
    <Theory>
    <InlineData("", "Bandage roll", "Enter amount")>
    <InlineData("0.001", "Bandage roll", "Enter amount")>
    <InlineData("5", " ' ", "Enter description")>
    Public Sub Saving_WithoutAmountOrDescription_WarnsAndStoresNothing(amount As String, description As String, warning As String)
        Dim site As New Site()
        site.Open()
        ' A table-wide count before and after, since a refused save may add no row.
        Dim before As Integer = Count("SELECT COUNT(*) FROM bill_petty_cash")
        site.Save(New Dictionary(Of String, String) From {{"txtAmount", amount}, {"txtDescription", description}})
        Assert.Contains("ShowError('Warning','" & warning & "');", site.Html)
        Assert.Equal(before, Count("SELECT COUNT(*) FROM bill_petty_cash"))
    End Sub

    <Fact>
    Public Sub Updating_WithReason_ChangesTheEntryAndLogsIt()
        Dim site As New Site()
        Dim slno As String = site.NewEntry("R", "40", "Courier")
        ' Opening with the serial in the query string loads that entry for editing, which hidEdit
        ' "E" confirms.
        site.Open("?Pcc_Slno=" & slno)
        Assert.Equal("40.00", site.Field("txtAmount"))
        Assert.Equal("E", site.Field("hidEdit"))
        site.Save(New Dictionary(Of String, String) From {{"ddlMode", "P"}, {"txtAmount", "45"}, {"txtDescription", "Courier and tea"}, {"hidReason", "Wrong amount"}})
        Assert.Contains("Data updated successfully", site.Html)
        Assert.Equal(45D, CDec(Site.Query("SELECT Pcn_Amount FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", slno)))
        Assert.Equal("Courier and tea", Site.Query("SELECT Pcc_Desc FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", slno))
        ' The log row is found by action M, the reason and PT_NO (the entry's Pc_No); before holds
        ' type, amount and user, after only type and amount.
        Assert.Equal("RECEIPT 40.00 U1 -> PAYMENT 45.00", Site.Query("SELECT CONCAT(APC_BEFORE, ' -> ', APC_AFTER) FROM app_log WHERE APC_ACTION = 'M' AND APC_REASON = 'Wrong amount' AND PT_NO = (SELECT Pc_No FROM bill_petty_cash WHERE Pcc_Slno = @slno)", "@slno", slno))
    End Sub

    <Fact>
    Public Sub Updating_AMissingEntry_FailsAndLogsNothing()
        Dim site As New Site()
        site.Open()
        Dim logs As Integer = Count("SELECT COUNT(*) FROM app_log")
        ' Forcing mode E on a serial that doesn't exist makes the update touch zero rows, so
        ' SaveBillPettyCash returns False before logging.
        site.Save(New Dictionary(Of String, String) From {{"txtAmount", "5"}, {"txtDescription", "Gloves"}, {"hidEdit", "E"}, {"hidSlno", "NO-SUCH-ENTRY"}})
        Assert.Contains("ShowError('Error','Failed to update data');", site.Html)
        Assert.Equal(logs, Count("SELECT COUNT(*) FROM app_log"))
    End Sub

    <Fact>
    Public Sub Deleting_WithReason_MarksTheEntryCancelledAndLogsIt()
        Dim site As New Site()
        Dim slno As String = site.NewEntry("P", "7", "Stamps")
        site.Open("?Pcc_Slno=" & slno)
        ' hidEdit "D" turns the save into a cancel of the loaded entry.
        site.Save(New Dictionary(Of String, String) From {{"hidEdit", "D"}, {"hidReason", "Entered twice"}})
        Assert.Contains("Data deleted successfully", site.Html)
        Assert.Equal("Cancelled", site.Label("lblCancel"))
        Assert.Equal("C", Site.Query("SELECT Pcc_Cancel FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@slno", slno))
        ' Exactly one log row with action C for this entry and reason.
        Assert.Equal(1, Count("SELECT COUNT(*) FROM app_log WHERE APC_ACTION = 'C' AND APC_REASON = 'Entered twice' AND PT_NO = (SELECT Pc_No FROM bill_petty_cash WHERE Pcc_Slno = @slno)", "@slno", slno))
    End Sub

    <Fact>
    Public Sub Opening_AnEntryOfAClosedDay_MarksItClosed()
        ' A user code unique to the run keeps day_close rows from earlier runs from matching; it
        ' is also used as the counter code.
        Dim user As String = "D" & (Date.Now.Ticks Mod 100000000).ToString()
        Dim site As New Site(user, user)
        Dim slno As String = site.NewEntry("R", "3", "Water")
        site.Open("?Pcc_Slno=" & slno)
        Assert.Equal("", site.Field("hidDayClose"))
        ' Inserts by column position, using the entry's own date and the user code for both
        ' counter and user, so the page's day-close lookup finds one row.
        Site.Query("INSERT INTO day_close SELECT Pcd_Date, @user, 'OU1', @user FROM bill_petty_cash WHERE Pcc_Slno = @slno", "@user", user, "@slno", slno)
        site.Open("?Pcc_Slno=" & slno)
        ' "CL" marks the entry's day as closed.
        Assert.Equal("CL", site.Field("hidDayClose"))
    End Sub

End Class
