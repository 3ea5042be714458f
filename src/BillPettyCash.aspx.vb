Imports System.Drawing
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports Cylaza.Sysatro.CAS.Domain

Partial Class Billing_BillPettyCash
    Inherits System.Web.UI.Page

    Private _genFun As New GenFunction
    Private _hospSettingDto As New Cylaza.Sysatro.CAS.Core.HospitalSettingsDto
    ''' <summary>
    ''' Because this field is Shared, the value set on a first, non-postback load stays in place for
    ''' later postbacks and is shared by every request of this page class. Amounts are formatted
    ''' with it after that without reading the hospital record again.
    ''' </summary>
    Public Shared _decimalCount As Decimal
    Private _settingsBll As Cylaza.Sysatro.CAS.Domain.SettingsBLL = New Cylaza.Sysatro.CAS.Domain.SettingsBLL()
    Dim _blPettyCashBll As New Cylaza.Sysatro.CAS.Domain.BillPettyCashBLL()

    ''' <summary>
    ''' The initial setup runs only on the first request. It reads the decimal places, the work date
    ''' and the next petty cash number, and sets the mode flag to save. When a Pcc_Slno request
    ''' value is given, it loads that record, which may switch the page to edit mode.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' GenFunction is this page's helper for session checks, date parsing, client scripts
            ' and logging.
            _genFun.CheckSession()
            If Not IsPostBack Then
                _hospSettingDto = _settingsBll.GetHospitalSettings
                Dim hDto As New Cylaza.Sysatro.CAS.Core.HospitalDto
                Dim hBll As New Cylaza.Sysatro.CAS.Domain.HospitalBLL
                Dim cr As New Cylaza.Sysatro.CAS.Core.Criteria
                ' ElementAtOrDefault(0) yields Nothing when no hospital row is returned. Reading
                ' HospitalDecimal then throws, and the Catch below logs the error.
                hDto = hBll.Retrieve(cr).ElementAtOrDefault(0)
                _decimalCount = Convert.ToDecimal(hDto.HospitalDecimal)
                ' Formats a zero amount with the hospital's decimal places, so a setting of 2
                ' shows 0.00.
                txtAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                Dim strWorkDate As String = _blPettyCashBll.GetWorkDate(Session("OutletCode"), Session("HoCode"))
                Dim dtwork As DateTime
                ' The work date string is parsed as dd/MM/yyyy and then written back with the
                ' invariant culture, so the label keeps the dd/MM/yyyy form whatever the server
                ' culture is.
                _genFun.ConvertToDate(strWorkDate, dtwork, "dd/MM/yyyy")
                lblDate.InnerText = dtwork.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                lblPettyNo.InnerText = _blPettyCashBll.GetBillPettyCashNo(Session("OutletCode"))

                ' hidEdit is the mode flag that btnAdvSave_ServerClick branches on: S saves a new
                ' entry, E updates one and D cancels one.
                hidEdit.Value = "S"

                ddlMode.Focus()
                ' Request searches the query string, form, cookies and server variables. A missing
                ' key returns Nothing, which VB's string comparison treats as equal to "", so
                ' nothing is loaded in that case.
                If Request("Pcc_Slno") <> "" Then
                    LoadBillPettyDetails(Request("Pcc_Slno"))
                End If

            End If
        Catch ex As Exception
            ' Exceptions are logged here and not rethrown, so the page still renders.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#Region "Private Methods"

    ''' <summary>
    ''' Checks run in this order: the amount is not empty, the amount does not round to zero, and
    ''' the description is not empty. Only after these does the handler branch on the hidEdit mode.
    ''' An amount that is not numeric makes Convert.ToDecimal throw, and the Catch handles it.
    ''' </summary>
    Protected Sub btnAdvSave_ServerClick(sender As Object, e As EventArgs) Handles btnAdvSave.ServerClick


        Try
            If txtAmount.Value = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter amount');", False)
                txtAmount.Focus()
                Exit Sub
            ElseIf Math.Round(Convert.ToDecimal(txtAmount.Value), 2) = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter amount');", False)
                txtAmount.Focus()
                Exit Sub
            ElseIf txtDescription.Value.Replace("'", "").Trim = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter description');", False)
                txtDescription.Focus()
                Exit Sub
            ElseIf hidEdit.Value = "S" Then
                If SavePettyCash() Then
                    ClearData()
                    ' Unlike Page_Load, this shows the GetWorkDate string exactly as returned,
                    ' without parsing and reformatting it.
                    lblDate.InnerText = _blPettyCashBll.GetWorkDate(Session("OutletCode"), Session("HoCode"))
                    lblPettyNo.InnerText = _blPettyCashBll.GetBillPettyCashNo(Session("OutletCode"))
                    RunScript(" $('#divConfirmation').text('Data saved successfully. Do you want to print?'); ShowPrintDialog();")
                Else
                    RunScript("ShowError('Error','Failed to save data');")
                End If
            ElseIf hidEdit.Value = "E" Then
                If UpdatePettyCash() Then
                    ClearData()
                    lblDate.InnerText = _blPettyCashBll.GetWorkDate(Session("OutletCode"), Session("HoCode"))
                    lblPettyNo.InnerText = _blPettyCashBll.GetBillPettyCashNo(Session("OutletCode"))
                    RunScript("ShowError('Info','Data updated successfully');$('#btnCancel').trigger('click');")
                Else
                    RunScript("ShowError('Error','Failed to update data');")
                End If
            ElseIf hidEdit.Value = "D" Then
                ' The record is reloaded after a cancel, so its Pcc_Cancel value of C shows the
                ' Cancelled label and disables the inputs.
                If DeletePettyCash() Then
                    LoadBillPettyDetails(hidSlno.Value)
                    RunScript("ShowError('Info','Data deleted successfully');")
                Else
                    RunScript("ShowError('Info','Failed to delete data');")
                End If
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to delete data');")
        End Try
    End Sub


    ''' <summary>
    ''' Fills the form from the first row of the record's details, if there is one. A cancelled
    ''' record is shown read-only. Any other record switches the page to edit mode, checks the
    ''' day-close count and stores a before-change snapshot for the audit log.
    ''' </summary>
    Sub LoadBillPettyDetails(ByVal pccSlno As String)

        Dim dt As DataTable = _blPettyCashBll.BillPettyCashDetails(pccSlno)

        If dt.Rows.Count > 0 Then
            Dim userCode As String
            ddlMode.SelectedValue = IIf(IsDBNull(dt.Rows(0).Item("Pcc_Type")), "", dt.Rows(0).Item("Pcc_Type").ToString())
            ' TriState.False turns off digit grouping. For example, 1234.5 with 2 decimals becomes
            ' 1234.50, which keeps the text readable by the CDec in the save and update methods.
            txtAmount.Value = FormatNumber(IIf(IsDBNull(dt.Rows(0).Item("Pcn_Amount")), 0, dt.Rows(0).Item("Pcn_Amount").ToString()), Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.False)
            txtDescription.Value = IIf(IsDBNull(dt.Rows(0).Item("Pcc_Desc")), "", dt.Rows(0).Item("Pcc_Desc").ToString())
            lblDate.InnerText = IIf(IsDBNull(dt.Rows(0).Item("Pcd_Date")), "", dt.Rows(0).Item("Pcd_Date").ToString())
            lblPettyNo.InnerText = IIf(IsDBNull(dt.Rows(0).Item("Pc_No")), "", dt.Rows(0).Item("Pc_No").ToString())
            hidSlno.Value = IIf(IsDBNull(dt.Rows(0).Item("Pcc_Slno")), "", dt.Rows(0).Item("Pcc_Slno").ToString())

            hidCancel.Value = IIf(IsDBNull(dt.Rows(0).Item("Pcc_Cancel")), "", dt.Rows(0).Item("Pcc_Cancel").ToString())
            userCode = IIf(IsDBNull(dt.Rows(0).Item("Us_Code")), "", dt.Rows(0).Item("Us_Code").ToString())

            ' C is the cancel marker that DeletePettyCash writes to Pcc_Cancel.
            If hidCancel.Value = "C" Then
                lblCancel.InnerText = "Cancelled"
                lblCancel.Visible = True
                txtAmount.Disabled = True
                txtDescription.Disabled = True
                lblDate.Disabled = True
                ddlMode.Enabled = False
                btnSave.Disabled = True
                btnDelete.Disabled = True
            Else
                lblCancel.Visible = False
                txtAmount.Disabled = False
                txtDescription.Disabled = False
                lblDate.Disabled = False
                ddlMode.Enabled = True
                btnSave.Disabled = False
                hidEdit.Value = "E"
                btnDelete.Disabled = False
                btnPrint.Disabled = False
                Dim dmyDate As Date
                _genFun.ConvertToDate(lblDate.InnerText, dmyDate, "dd/MM/yyyy")
                ' hidDayClose is set to CL only when the BLL reports a positive count. Nothing in
                ' this page resets it.
                Dim daysCount As Integer = _blPettyCashBll.GetBillDayClose(hidSlno.Value, Session("CounterCode"), Session("OutletCode"), userCode, dmyDate)
                If daysCount > 0 Then
                    hidDayClose.Value = "CL"
                End If
                ' Builds the before-change snapshot from the upper-cased mode text, the formatted
                ' amount and the user code. For example, mode text Cash, an amount of 150.5 with 2
                ' decimals and user U1 give CASH 150.50 U1. UpdatePettyCash and DeletePettyCash
                ' copy this into APC_BEFORE.
                hidBval.Value = ddlMode.SelectedItem.Text.ToUpper & " " & FormatNumber(txtAmount.Value, Convert.ToInt32(_decimalCount)) & " " & dt.Rows(0).Item("Us_Code").ToString()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a new petty cash record from the form and the session values. Its serial number comes
    ''' from the BLL, and it is passed to SaveBillPettyCash with the current mode flag and an empty
    ''' audit log object.
    ''' </summary>
    Public Function SavePettyCash() As Boolean
        Dim bilPettyDto As New Cylaza.Sysatro.CAS.Core.BillPettyCashDto
        Dim apLogDto As New Cylaza.Sysatro.CAS.Core.ApplogDto
        Dim strFinancialYear As String
        Dim setBll As New Cylaza.Sysatro.CAS.Domain.SettingsBLL
        strFinancialYear = setBll.GetFinancialYear(DateTime.Now.Date)
        Try
            Dim dtCurrent As DateTime
            ' If the date label does not parse, the method shows a warning and returns False. The
            ' caller then adds its own failure message as well.
            If _genFun.ConvertToDate(lblDate.InnerText, dtCurrent, "dd/MM/yyyy") Then
                bilPettyDto.Pcd_Date = dtCurrent
            Else
                RunScript("ShowError('Warning','Invalid date format');")
                Return False
            End If

            bilPettyDto.Pc_No = lblPettyNo.InnerText.Trim
            ' The serial is generated from the year of the work date shown on the page, not from
            ' the current date.
            bilPettyDto.Pcc_Slno = _blPettyCashBll.GenerateBillPettySlno(dtCurrent.Year.ToString, Session("HoCode"))
            ' After a save, hidSlno holds the new serial.
            hidSlno.Value = bilPettyDto.Pcc_Slno
            bilPettyDto.Pcc_Type = ddlMode.SelectedValue
            bilPettyDto.Pcn_Amount = CDec(txtAmount.Value)
            bilPettyDto.Pcc_Desc = txtDescription.InnerText.Replace("'", "").Trim
            ' Pcc_Cancel is set to the text "Null". LoadBillPettyDetails treats only C as
            ' cancelled.
            bilPettyDto.Pcc_Cancel = "Null"
            bilPettyDto.Us_Code = Session("UserCode").ToString
            bilPettyDto.Cn_Code = Session("CounterCode").ToString
            bilPettyDto.Ou_Code = Session("OutletCode")
            bilPettyDto.Pcc_Mhcode = Session("HoCode").ToString()
            Return _blPettyCashBll.SaveBillPettyCash(bilPettyDto, apLogDto, hidEdit.Value)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the editable fields, keyed by the serial in hidSlno, together with an audit entry with
    ''' action M. The entry holds the before snapshot from hidBval and an after value of the mode
    ''' text plus the amount.
    ''' </summary>
    Private Function UpdatePettyCash() As Boolean
        Dim bilPettyDto As New Cylaza.Sysatro.CAS.Core.BillPettyCashDto
        Dim apLogDto As New Cylaza.Sysatro.CAS.Core.ApplogDto

        Try

            bilPettyDto.Pcc_Type = ddlMode.SelectedValue
            bilPettyDto.Pcn_Amount = CDec(txtAmount.Value)
            bilPettyDto.Pcc_Desc = txtDescription.Value
            bilPettyDto.Cn_Code = Session("CounterCode")
            bilPettyDto.Ou_Code = Session("OutletCode")
            bilPettyDto.Pcc_Slno = hidSlno.Value

            apLogDto.APC_MODULE = "BL"
            apLogDto.APC_DOCNO = lblPettyNo.InnerText
            Dim dtCurrent As DateTime
            If _genFun.ConvertToDate(lblDate.InnerText, dtCurrent, "dd/MM/yyyy") Then
                ' The document date takes its day from the label and its time from the current
                ' server time. The combined text is parsed back by CDate under the current
                ' culture.
                apLogDto.APD_DOCDATE = CDate(dtCurrent & " " & TimeOfDay.ToString("hh:mm:ss tt"))
            Else
                RunScript("ShowError('Warning','Invalid date format');")
                txtreason.Focus()
                Return False
            End If

            apLogDto.APC_TYPE = "PETTY CASH"
            apLogDto.APC_BEFORE = hidBval.Value
            apLogDto.APC_ACTION = "M"
            apLogDto.APC_AFTER = ddlMode.SelectedItem.Text.ToUpper & " " & FormatNumber(txtAmount.Value, Convert.ToInt32(_decimalCount))
            apLogDto.PT_NO = lblPettyNo.InnerText.Trim
            apLogDto.US_CODE = Session("UserCode").ToString
            apLogDto.CREATED_US_CODE = Session("UserCode").ToString
            apLogDto.apc_mhcode = Session("HoCode").ToString
            ' The reason comes from hidReason, with apostrophes removed.
            apLogDto.APC_REASON = hidReason.Value.Replace("'", "").Trim
            ' hidEdit is set to E before the call, so the BLL receives the update mode.
            hidEdit.Value = "E"
            Return _blPettyCashBll.SaveBillPettyCash(bilPettyDto, apLogDto, hidEdit.Value)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cancels a record rather than removing it. It sends Pcc_Cancel as C with the serial, adds an
    ''' audit entry with action C, and passes the mode D to SaveBillPettyCash.
    ''' </summary>
    Private Function DeletePettyCash() As Boolean
        Dim bilPettyDto As New Cylaza.Sysatro.CAS.Core.BillPettyCashDto
        Dim apLogDto As New Cylaza.Sysatro.CAS.Core.ApplogDto

        Try
            bilPettyDto.Pcc_Cancel = "C"
            bilPettyDto.Pcc_Slno = hidSlno.Value


            apLogDto.APC_MODULE = "BL"
            apLogDto.APC_DOCNO = lblPettyNo.InnerText
            Dim dtCurrent As DateTime
            If _genFun.ConvertToDate(lblDate.InnerText, dtCurrent, "dd/MM/yyyy") Then
                apLogDto.APD_DOCDATE = CDate(dtCurrent & " " & TimeOfDay.ToString("hh:mm:ss tt"))
            Else
                RunScript("ShowError('Warning','Invalid date format');")
                Return False
            End If

            apLogDto.APC_TYPE = "PETTY CASH"
            apLogDto.APC_BEFORE = hidBval.Value
            apLogDto.APC_ACTION = "C"
            ' Uses the same format as the before snapshot, but without the user code.
            apLogDto.APC_AFTER = ddlMode.SelectedItem.Text.ToUpper & " " & FormatNumber(txtAmount.Value, Convert.ToInt32(_decimalCount))
            apLogDto.PT_NO = lblPettyNo.InnerText.Trim
            apLogDto.US_CODE = Session("UserCode").ToString
            apLogDto.CREATED_US_CODE = Session("UserCode").ToString
            apLogDto.apc_mhcode = Session("HoCode").ToString
            apLogDto.APC_REASON = hidReason.Value.Replace("'", "").Trim
            hidEdit.Value = "D"
            Return _blPettyCashBll.SaveBillPettyCash(bilPettyDto, apLogDto, hidEdit.Value)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    Private Sub ClearData()
        ' Resets the mode list by selecting the item with value 0.
        ddlMode.SelectedValue = "0"
        txtAmount.Value = ""
        txtDescription.InnerText = ""

    End Sub

    Private Sub RunScript(ByVal Script As String)
        ' The key joins a timestamp to the second with an Rnd value, so several scripts registered
        ' in one response get different keys. RegisterClientScriptBlock ignores a second block
        ' with the same type and key.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub
#End Region

End Class
