' Decides whether a bill shown on the refund page may still be edited, by comparing its date with
' the latest financial-accounting posting dates held for the session's head office.
' GetFAPostvalidation first collects the posting date for each of the LBP, OPP and IPP posting
' flags. It then picks which bill date and which posting date to compare, based on the bill type
' dropdown, the "from" request value and the hidden serial-number fields. A blocked bill gets a
' warning script, focus moves to the save button and the function returns False. It overwrites the
' page-level billdate field as it goes.
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain
Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Functions"

    ''' <summary>
    ''' Returns True when no posting rows exist or no rule matches a bill dated on or before its
    ''' posting date. Returns False when a rule blocks the edit or any exception occurs.
    ''' </summary>
    Private Function GetFAPostvalidation() As Boolean

        Dim billdt As New Data.DataTable
        Dim BDT As New Data.DataTable
        Dim BillingBLL As New Cylaza.Mediware.CAS.Domain.BillingBLL
        Dim lbpdate As String = ""
        Dim lbpflag As String = ""
        Dim oppflag As String = ""
        Dim oppdate As String = ""
        Dim ippdate As String = ""
        Dim ippflag As String = ""
        Dim ISCrFAPosting As String
        Dim lbppostdate As DateTime
        Dim odr As Integer
        Dim ppdate As String
        Try

            ' Flag and date variables stay empty when no row carries that flag. Every comparison
            ' below checks the flag text, so a missing posting never blocks.
            billdt = BillingBLL.GetAccountPostDetails(Session("HoCode"))
            lbpflag = ""
            lbpdate = ""
            oppflag = ""
            oppdate = ""
            ippflag = ""
            ippdate = ""
            If billdt.Rows.Count > 0 Then
                ' Rows are scanned in returned order, so if a flag appears more than once, the
                ' date from the last such row is kept.
                For odr = 0 To billdt.Rows.Count - 1
                    If billdt.Rows(odr).Item("POC_FLAG").ToString = "LBP" Then
                        lbpflag = billdt.Rows(odr).Item("POC_FLAG").ToString
                        lbpdate = billdt.Rows(odr).Item("POD_DATE").ToString
                    End If
                    If billdt.Rows(odr).Item("POC_FLAG").ToString = "OPP" Then
                        oppflag = billdt.Rows(odr).Item("POC_FLAG").ToString
                        oppdate = billdt.Rows(odr).Item("POD_DATE").ToString
                    End If
                    If billdt.Rows(odr).Item("POC_FLAG").ToString = "IPP" Then
                        ippflag = billdt.Rows(odr).Item("POC_FLAG").ToString
                        ippdate = billdt.Rows(odr).Item("POD_DATE").ToString
                    End If
                Next
                ' This inpatient check runs before, and independently of, the "from" branch below.
                ' It applies the LBP posting date only when the credit-posting parameter is "Y".
                If ddlbilltype.SelectedValue = "I" Then
                    ISCrFAPosting = "N"
                    ISCrFAPosting = BillingBLL.GetIPCreditPostingParam(Session("HoCode"))
                    If ISCrFAPosting = "Y" Then
                        _genFun.ConvertToDate(lblBillDate.InnerText, billdate, "dd/MM/yyyy")
                        _genFun.ConvertToDate(lbpdate, lbppostdate, "dd/MM/yyyy")
                        ' The comparison is inclusive. A bill dated the 5th against an LBP posting
                        ' on the 10th of the same month is blocked, and so is one dated the 10th.
                        ' One dated the 11th passes.
                        If lbpflag = "LBP" And billdate <= lbppostdate Then
                            _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                            btSave.Focus()
                            Return False
                        End If
                    End If
                End If
                ' Any "from" value other than "disbill" selects the rule by bill type. The
                ' "disbill" path only checks discharge bills against the IPP posting.
                If Request("from") <> "disbill" Then
                    ' Types "C" and "R" compare the displayed bill date with the LBP posting date.
                    If ddlbilltype.SelectedValue = "C" Or ddlbilltype.SelectedValue = "R" Then
                        _genFun.ConvertToDate(lblBillDate.InnerText, billdate, "dd/MM/yyyy")
                        _genFun.ConvertToDate(lbpdate, lbppostdate, "dd/MM/yyyy")
                        If lbpflag = "LBP" And billdate <= lbppostdate Then
                            _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                            btSave.Focus()
                            Return False
                        End If
                    ElseIf ddlbilltype.SelectedValue = "O" Then
                        ' An "O" bill with a serial number uses OPD_DATE from the first returned
                        ' row, compared against the OPP posting date. If no rows come back,
                        ' nothing blocks.
                        If hfopcslno.Value <> "" Then
                            BDT = BillingBLL.GetConBillDetlsForAccountPost(oucode, Session("HoCode"), hfopcslno.Value)
                            If BDT.Rows.Count > 0 Then
                                ppdate = BDT.Rows(0).Item("OPD_DATE").ToString
                                _genFun.ConvertToDate(ppdate, billdate, "dd/MM/yyyy")
                                _genFun.ConvertToDate(oppdate, lbppostdate, "dd/MM/yyyy")

                                If oppflag = "OPP" And billdate <= lbppostdate Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                                    btSave.Focus()
                                    Return False
                                End If
                                BDT.Clear()
                            End If
                        Else
                            ' Without a serial number, an "O" bill falls back to the displayed
                            ' date against the LBP posting.
                            _genFun.ConvertToDate(lblBillDate.InnerText, billdate, "dd/MM/yyyy")
                            _genFun.ConvertToDate(lbpdate, lbppostdate, "dd/MM/yyyy")
                            If lbpflag = "LBP" And billdate <= lbppostdate Then
                                _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                                btSave.Focus()
                                Return False
                            End If
                        End If
                    ElseIf ddlbilltype.SelectedValue = "I" Then
                        ' An "I" bill with a discharge serial compares DMD_DATE against the IPP
                        ' posting date. In that case the LBP check at the top may already have
                        ' returned False.
                        If hfdmcslno.Value <> "" Then

                            BDT = BillingBLL.GetDischargeBilldetlsForAccountPost(oucode, Session("HoCode"), hfdmcslno.Value)

                            If BDT.Rows.Count > 0 Then
                                ppdate = BDT.Rows(0).Item("DMD_DATE").ToString
                                _genFun.ConvertToDate(ppdate, billdate, "dd/MM/yyyy")
                                _genFun.ConvertToDate(ippdate, lbppostdate, "dd/MM/yyyy")

                                If ippflag = "IPP" And billdate <= lbppostdate Then
                                    _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                                    btSave.Focus()
                                    Return False
                                End If
                                BDT.Clear()
                            End If
                        Else
                            ' Without a discharge serial, an "I" bill uses the displayed date and
                            ' the LBP rule. This repeats the earlier check even when the credit
                            ' parameter is not "Y".
                            _genFun.ConvertToDate(lblBillDate.InnerText, billdate, "dd/MM/yyyy")
                            _genFun.ConvertToDate(lbpdate, lbppostdate, "dd/MM/yyyy")
                            If lbpflag = "LBP" And billdate <= lbppostdate Then
                                _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                                btSave.Focus()
                                Return False
                            End If
                        End If
                    End If
                Else
                    ' On the "disbill" path, an empty discharge serial means no check at all, and
                    ' the function returns True.
                    If hfdmcslno.Value <> "" Then

                        BDT = BillingBLL.GetDischargeBilldetlsForAccountPost(oucode, Session("HoCode"), hfdmcslno.Value)

                        If BDT.Rows.Count > 0 Then
                            ppdate = BDT.Rows(0).Item("DMD_DATE").ToString
                            _genFun.ConvertToDate(ppdate, billdate, "dd/MM/yyyy")
                            _genFun.ConvertToDate(ippdate, lbppostdate, "dd/MM/yyyy")

                            If ippflag = "IPP" And billdate <= lbppostdate Then
                                _genFun.RunScript(Me, "ShowError('Warning','Cannot edit. FA posting already done.');", False)
                                btSave.Focus()
                                Return False
                            End If
                            BDT.Clear()
                        End If
                    End If
                End If
            End If
            ' Reached when the posting table is empty or no branch found a bill dated on or before
            ' its posting date.
            Return True
        Catch ex As Exception

            ' The log entry records the method name and raw URL. The function then returns False
            ' without showing a warning, so a failure blocks the edit silently.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function

#End Region

End Class
