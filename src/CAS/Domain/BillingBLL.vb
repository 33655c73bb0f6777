Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Lab billing and refunds. A bill serial list ("101,102", quotes allowed) goes as one parameter
    ''' matched with instr(',' || @n || ',', ',' || BMC_SLNO || ','). A live refund has RFC_CANCEL other than 'C';
    ''' an open refund request is neither cancelled nor taken by a refund.
    ''' </summary>
    Public Class BillingBLL

        Private Const InBills As String = "instr(',' || @1 || ',', ',' || BMC_SLNO || ',') > 0"
        ''' <summary>
        ''' A null RFC_CANCEL counts as live, so only refunds explicitly marked 'C' drop out of
        ''' refunded totals. Needs the REFUNDMAST alias f.
        ''' </summary>
        Private Const LiveRefund As String = "COALESCE(f.RFC_CANCEL, '') <> 'C'"
        ''' <summary>
        ''' A request with a null RRC_CANCEL is treated as not cancelled. RRC_RFCSLNO stays null
        ''' until SaveRefundEntry ties the request to a refund, and it is set back to null when that
        ''' refund is cancelled. Needs the REFUNDREQMAST alias m.
        ''' </summary>
        Private Const OpenRequest As String = "COALESCE(m.RRC_CANCEL, 'N') <> 'Y' AND m.RRC_RFCSLNO IS NULL"
        ''' <summary>
        ''' Every join here is LEFT, so a bill row is still returned when its patient, doctor,
        ''' customer or patient type is missing; the caller's query must give the bill or refund
        ''' table the alias m.
        ''' </summary>
        Private Const People As String = " LEFT JOIN PATIENT p ON p.PT_NO = m.PT_NO LEFT JOIN SALUTATION s ON s.SA_CODE = p.SA_CODE" &
            " LEFT JOIN DOCTOR o ON o.DO_CODE = m.DO_CODE LEFT JOIN CUSTOMER c ON c.CU_CODE = m.CU_CODE LEFT JOIN PATIENTTYPE t ON t.PT_CODE = m.BMC_PTCODE"

#Region "Settings"

        Public Function GetNursparamDetails(oucode As String) As DataTable
            ' Counter and lab codes of the outlet; no row when the outlet code is unknown.
            Return Rows("SELECT CN_LABCODE, OU_LABCODE, LBC_COUNTER FROM OUTLET WHERE OU_CODE = @1", oucode)
        End Function

        Public Function GetBillSettingsDetails(oucode As String) As DataTable
            ' One row per billing centre of the outlet, lowest BC_CODE first.
            Return Rows("SELECT BCC_CASHTYPE, BCC_CREDITTYPE, BCC_COMPLITYPE, BCC_IPCREDITTYPE, BCC_OPCREDITTYPE, BCC_SEP_CASHCOLLECTION, BCN_NETDECROUND, BCN_CREDITDECROUND FROM BILLCENTRE WHERE OU_CODE = @1 ORDER BY BC_CODE", oucode)
        End Function

        Public Function GetAssameBillType(hocode As String) As DataTable
            ' The hospital's flags that control credit collection, cash shifts and the refund bill
            ' type.
            Return Rows("SELECT MHC_OPCREDITCOLL, MHC_USERCASHSHIFT, MHC_RETASSAMEBILLTYPE FROM HOSPITAL WHERE MH_CODE = @1", hocode)
        End Function

        ''' <summary>The outlet's billing centre and its numbering scope BLC_BILLNO ("O" per outlet, else per counter).</summary>
        Public Function GetBCCode(oucode As String) As DataTable
            ' SaveRefundEntry reads only the first row, so with several centres the lowest BC_CODE
            ' decides the numbering scope.
            Return Rows("SELECT BC_CODE, BLC_BILLNO FROM BILLCENTRE WHERE OU_CODE = @1 ORDER BY BC_CODE", oucode)
        End Function

        ''' <summary>The billing centre's working date (today while none is set).</summary>
        Public Function GetRefundDate(bccode As String) As Date
            ' Both COALESCE branches are date-only 'YYYY-MM-DD' text, so the parsed Date has no
            ' time of day and the parse does not depend on the server culture.
            Return Date.Parse(Value("SELECT COALESCE(date(BCD_WDATE), date('now', 'localtime')) FROM BILLCENTRE WHERE BC_CODE = @1", bccode), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function GetblckResultEntryParam(bccode As String) As DataTable
            ' An unset flag reads as 'N'.
            Return Rows("SELECT COALESCE(REFUNDBLCK, 'N') AS REFUNDBLCK FROM BILLCENTRE WHERE BC_CODE = @1", bccode)
        End Function

        ''' <summary>Whether refunds need a request: R or Y required, C billed-only option, N not.</summary>
        Public Function RefundRequestStatus(oucode As String) As String
            ' An unset outlet flag reads as 'N'.
            Return Value("SELECT COALESCE(OUC_REFUNDREQ, 'N') FROM OUTLET WHERE OU_CODE = @1", oucode)
        End Function

        Public Function GetVisitBasedCreditStatus() As String
            ' When the session gives no hospital, COALESCE turns the filter into MH_CODE =
            ' MH_CODE, so any hospital matches and ORDER BY with LIMIT 1 takes the lowest hospital
            ' code.
            Return Value("SELECT MHC_VISITBASEDCREDIT FROM HOSPITAL WHERE MH_CODE = COALESCE(@1, MH_CODE) ORDER BY MH_CODE LIMIT 1", SessionHo())
        End Function

        Public Function GetIPCreditPostingParam(hocode As String) As String
            ' The hospital's IP credit posting flag.
            Return Value("SELECT MHC_IPCRFAPOSTING FROM HOSPITAL WHERE MH_CODE = @1", hocode)
        End Function

#End Region
#Region "Numbers"

        ''' <summary>The next refund number of the type in the scope (billno) and code, prefix and six digits; not taken.</summary>
        Public Function GetLabRefundNo(refundType As String, code As String, billno As String) As String
            ' The type argument is also the prefix used when no counter row exists yet. Example:
            ' prefix "CA" and RNN_LASTNO 41 give "CA000042"; with no row the result is the type
            ' followed by "000001". The MAX aggregates keep the result to exactly one row. The
            ' counter itself moves only in SaveRefundEntry.
            Return Value("SELECT COALESCE(MAX(RNC_PREFIX), @1) || printf('%06d', COALESCE(MAX(RNN_LASTNO), 0) + 1) FROM REFUNDNO WHERE RNC_TYPE = @1 AND RNC_CODE = @2 AND RNC_BILLNO = @3", refundType, code, billno)
        End Function

        ''' <summary>The next refund serial: hospital code, year and six digits.</summary>
        Public Function GetLabRefundSlNo(year As String, hocode As String) As String
            ' The digits after the hospital-and-year prefix are cast to an integer, so the highest
            ' existing serial wins even when serials have gaps. Example: for hocode H and year
            ' YYYY, existing HYYYY000007 gives HYYYY000008; with none under that prefix,
            ' HYYYY000001.
            Return Value("SELECT @1 || @2 || printf('%06d', COALESCE(MAX(CAST(substr(RFC_SLNO, length(@1 || @2) + 1) AS INTEGER)), 0) + 1) FROM REFUNDMAST WHERE RFC_SLNO LIKE @1 || @2 || '%'", hocode, year)
        End Function

#End Region
#Region "Bill"

        ''' <summary>The live bill rows of that number and day in the outlet, with patient, doctor and customer.</summary>
        Public Function GetBillDetail(billno As String, billdate As Date, oucode As String, countercode As String, billtype As String) As DataTable
            ' Only the day part of BMD_DATE is compared. One bill number on one day can have
            ' several serials, so several rows may come back in serial order. Bills with a null
            ' BMC_CANCEL count as live.
            Return Rows("SELECT m.BMC_SLNO, m.DMC_SLNO, m.CU_CODE, m.BMC_CACR, m.BMC_IPOP, m.BMC_COPERBASEDON, m.IP_NO, m.SC_CODE, m.INS_SLNO, m.RC_CODE, m.PT_NO, m.PK_CODE, m.VSC_SLNO, m.MH_CODE," &
                " s.SAC_ALIAS, p.SA_CODE, p.PTC_NAME, o.DOC_NAME, m.DO_CODE, c.CUC_NAME, t.PTC_DESC, m.BMC_PTCODE, u.OUC_DESC, m.BMC_EMAIL, m.BMC_MOBILENO FROM BILLMAST m" & People &
                " LEFT JOIN OUTLET u ON u.OU_CODE = m.OU_CODE WHERE m.BM_NO = @1 AND date(m.BMD_DATE) = date(@2) AND m.OU_CODE = @3 AND COALESCE(m.BMC_CANCEL, 'N') <> 'Y' ORDER BY m.BMC_SLNO",
                billno, billdate, oucode)
        End Function

        ''' <summary>
        ''' Bill items with the grid's columns: those of the bills (slnos), or those of the refund (rfslno)
        ''' with its quantities and amounts.
        ''' </summary>
        Private Function Items(slnos As String, rfslno As String) As DataTable
            ' The REFUNDDETL join is limited to refund @2. With no refund serial, r never matches,
            ' so every refund column falls back to the bill line's value or 0: REFUNDAMT is the
            ' bill's net amount and RFN_QTY is 0. With no bill list, instr on a null list gives
            ' null, so only lines that have a row in refund @2 pass the WHERE. A refund line
            ' listing several bills joins to each of them through the comma match. The REAL casts
            ' give the grid numeric columns even when a value falls back to the integer 0.
            Return Rows("SELECT d.BMC_SLNO, d.BMC_CNT, d.PD_CODE, d.LB_CODE, p.PDC_DESC, l.LBC_DESC, k.PCC_TYPE, d.PDN_QTY, d.PDN_RATE, d.BMN_DISPER, d.BMN_NETAMT," &
                " d.BMN_DEDUCTPER, d.BMN_DEDUCT, d.RPN_COPAYMENTPER, d.RPN_COPAYMENT, d.RPC_SCHEME, d.BMC_SCOLL, d.BMC_SCOLL AS BMC_COLL, d.BDC_RADACCEPTED," &
                " d.BMC_IPOPPACKAGE AS IPOPPACKAGE, m.BMC_TAXONNET, d.TX_CODE AS TAXCODE, x.TXC_DESC AS TAXDESC, d.BMN_TAXPER AS TAXPERC, CAST(COALESCE(x.TXN_SPLITPER, 0) AS REAL) AS TAXSPLITPERC," &
                " d.BMN_TAXAMT AS TOTTAXAMOUNT, d.BMN_TAXCH AS TOTTAXAMOUNTCASH, d.BMN_TAXCR AS TOTTAXAMOUNTCREDIT, d.BMN_CESSPER AS CESSPERC," &
                " CASE WHEN d.RPC_SCHEME = 'Y' THEN '~/images/insured.svg' ELSE '' END AS IMG, CASE WHEN COALESCE(d.BMC_IPOPPACKAGE, '') <> '' THEN '~/images/package.svg' ELSE '' END AS PKIMG," &
                " CAST(COALESCE(r.RFN_QTY, 0) AS REAL) AS RFN_QTY, CAST(COALESCE(r.RFN_DISAMT, d.BMN_DISAMT) AS REAL) AS BMN_DISAMT, CAST(COALESCE(r.RFN_NETAMT, d.BMN_NETAMT) AS REAL) AS REFUNDAMT," &
                " CAST(COALESCE(r.RPN_RTDEDUCT, 0) AS REAL) AS DEDUCT, CAST(COALESCE(r.RPN_RTCOPAYMENT, 0) AS REAL) AS COPAY, CAST(COALESCE(r.RFN_TOTTAX, 0) AS REAL) AS REFUNDTAXAMT," &
                " CAST(COALESCE(r.RFN_TOTTAXCH, 0) AS REAL) AS REFUNDTAXAMTCH, CAST(COALESCE(r.RFN_TOTTAXCR, 0) AS REAL) AS REFUNDTAXAMTCR, CAST(COALESCE(r.RFN_TOTCESS, 0) AS REAL) AS CESSAMT," &
                " CAST(COALESCE(r.RFN_TOTCESSCH, 0) AS REAL) AS CESSCH, CAST(COALESCE(r.RFN_TOTCESSCR, 0) AS REAL) AS CESSCR" &
                " FROM BILLDETL d JOIN BILLMAST m ON m.BMC_SLNO = d.BMC_SLNO LEFT JOIN PROCMAST p ON p.PD_CODE = d.PD_CODE LEFT JOIN PROCCATEGORY k ON k.PC_CODE = p.PC_CODE" &
                " LEFT JOIN LAB l ON l.LB_CODE = d.LB_CODE LEFT JOIN TAX x ON x.TX_CODE = d.TX_CODE" &
                " LEFT JOIN REFUNDDETL r ON r.RFC_SLNO = @2 AND r.BMC_CNT = d.BMC_CNT AND instr(',' || r.BMC_SLNO || ',', ',' || d.BMC_SLNO || ',') > 0" &
                " WHERE r.RFC_SLNO IS NOT NULL OR instr(',' || @1 || ',', ',' || d.BMC_SLNO || ',') > 0 ORDER BY d.BMC_SLNO, d.BMC_CNT", slnos, rfslno)
        End Function

        Public Function GetBillItemForLabBilling(bmcslnos As String, oucode As String, billdate As Date, opcslno As String) As DataTable
            ' Bill mode of Items: refund columns fall back to the bill's own amounts and zero
            ' refunded quantities.
            Return Items(Csv(bmcslnos), Nothing)
        End Function

        ''' <summary>"0" when the bills are live, else how many are cancelled.</summary>
        Public Function GetBillCancelStatus(bmcslnos As String) As String
            ' Only bills marked exactly 'Y' are counted, so null or other flags count as live.
            Return Value("SELECT COUNT(*) FROM BILLMAST WHERE " & InBills & " AND BMC_CANCEL = 'Y'", Csv(bmcslnos))
        End Function

        ''' <summary>Collected (BMN_OUTCOLL) and net amount of the bills.</summary>
        Public Function GetCashCollectedStatus(bmcslnos As String, hocode As String, oucode As String) As DataTable
            ' SUM over no matching bills gives null, so both columns come back null rather than 0
            ' for an unknown list.
            Return Rows("SELECT ROUND(SUM(BMN_OUTCOLL), 4) AS BMN_OUTCOLL, ROUND(SUM(BMN_NETAMT), 4) AS BMN_NETAMT FROM BILLMAST WHERE " & InBills, Csv(bmcslnos))
        End Function

        Public Function GetCashCollectedStatusForRefund(bmcslnos As String, hocode As String, oucode As String) As DataTable
            ' One row per bill, unsummed, so the caller can check each bill's cancel flag on its
            ' own.
            Return Rows("SELECT BMC_CANCEL, BMN_OUTCOLL, BMN_NETAMT FROM BILLMAST WHERE " & InBills, Csv(bmcslnos))
        End Function

        ''' <summary>Net amount of the bills' live refunds (of the given RFC_CANCEL when status is set).</summary>
        Public Function GetProcedurerefundAmount(bmcslnos As String, modulecode As String, status As String, hocode As String) As DataTable
            ' Here BMC_SLNO is the refund's own bill serial text, matched whole against the list.
            ' An empty or null status leaves out the RFC_CANCEL filter. REFUNDAMT is null when no
            ' live refund matches.
            Return Rows("SELECT ROUND(SUM(f.RFN_NETAMT), 4) AS REFUNDAMT FROM REFUNDMAST f WHERE " & InBills & " AND f.MH_CODE = @2 AND " & LiveRefund &
                " AND (COALESCE(@3, '') = '' OR f.RFC_CANCEL = @3)", Csv(bmcslnos), hocode, status)
        End Function

        ''' <summary>Amount (REFUNDAMT, BDN_REFUNDAMT) and quantity already refunded of an item, of one bill line when bmccnt is set.</summary>
        Private Function Refunded(bmcslnos As String, pdcode As String, bmccnt As String) As DataTable
            ' The bill match is tried both ways. Example: a refund line with BMC_SLNO "101,102"
            ' and @1 "102" fails the first instr but passes the second, because ",101,102,"
            ' contains ",102,". REFUNDAMT stays null when nothing was refunded, while
            ' BDN_REFUNDAMT is 0 in that case. An empty or null line count means every line of the
            ' item.
            Return Rows("SELECT ROUND(SUM(r.RFN_NETAMT), 4) AS REFUNDAMT, ROUND(COALESCE(SUM(r.RFN_NETAMT), 0), 4) AS BDN_REFUNDAMT, ROUND(SUM(r.RFN_QTY), 4) AS RFN_QTY" &
                " FROM REFUNDDETL r JOIN REFUNDMAST f ON f.RFC_SLNO = r.RFC_SLNO WHERE (instr(',' || @1 || ',', ',' || r.BMC_SLNO || ',') > 0 OR instr(',' || r.BMC_SLNO || ',', ',' || @1 || ',') > 0) AND r.PD_CODE = @2" &
                " AND (COALESCE(@3, '') = '' OR r.BMC_CNT = @3) AND " & LiveRefund, Csv(bmcslnos), pdcode, bmccnt)
        End Function

        Public Function GetProcedurerefundAmountForSave(bmcslnos As String, modulecode As String, pdcode As String, hocode As String) As DataTable
            ' Passing "" for the line count sums the item across all its bill lines.
            Return Refunded(bmcslnos, pdcode, "")
        End Function

        Public Function GetRefundedQuantityRequested(bmcslno As String, pdcode As String, bmccnt As String, hocode As String) As DataTable
            ' Limited to the one bill line given by bmccnt.
            Return Refunded(bmcslno, pdcode, bmccnt)
        End Function

        ''' <summary>True while the bills' net amount is more than their live refunds.</summary>
        Public Function AmountRemainigInBill(bmcslnos As String, hocode As String) As Boolean
            ' SQLite gives 1 or 0 for the comparison, and that is matched as the string "1".
            ' Example: net 500 and live refunds 200 give 1, so True; refunds of 500 give 0, so
            ' False. Both sums default to 0, so a list with no bills gives False.
            Return Value("SELECT (SELECT COALESCE(SUM(BMN_NETAMT), 0) FROM BILLMAST WHERE " & InBills & ") > (SELECT COALESCE(SUM(f.RFN_NETAMT), 0) FROM REFUNDMAST f WHERE " &
                InBills & " AND " & LiveRefund & ")", Csv(bmcslnos)) = "1"
        End Function

        ''' <summary>Discount given back to the patient by the bills' live refunds.</summary>
        Public Function GetTotPrevDiscAmtOfBillRefund(bmcslnos As String, hocode As String) As Decimal
            ' COALESCE makes the scalar 0 when there are no live refunds, so Convert.ToDecimal
            ' always gets a number.
            Return Convert.ToDecimal(DataAccess.GetScalar("SELECT COALESCE(SUM(f.RFN_PREVDISCAMT), 0) FROM REFUNDMAST f WHERE " & InBills & " AND " & LiveRefund, Csv(bmcslnos)))
        End Function

#End Region
#Region "Item state"

        ''' <summary>Rows (BillCOUNT) of the table and condition ("TABLE WHERE [condition AND]") for a bill item.</summary>
        Private Function Count(tableWhere As String, bmcslnos As String, pdcode As String, bmccnt As String) As DataTable
            ' tableWhere must end in WHERE or AND, because InBills is appended after a single
            ' space. Example: "LABSAMPLE WHERE LSC_ACCEPTED = 'Y' AND" becomes "... AND instr(...)
            ' > 0 AND PD_CODE = @2 AND BMC_CNT = @3".
            Return Rows("SELECT COUNT(*) AS BillCOUNT FROM " & tableWhere & " " & InBills & " AND PD_CODE = @2 AND BMC_CNT = @3", Csv(bmcslnos), pdcode, bmccnt)
        End Function

        Private Function YesNo(counted As DataTable) As String
            ' COUNT(*) always returns one row, so Rows(0) exists; any positive count gives "Y".
            Return If(Convert.ToInt64(counted.Rows(0)(0)) > 0, "Y", "N")
        End Function

        ''' <summary>Y when the item's sample is accepted in the lab.</summary>
        Public Function CheckSampleCollectionStatus(pdcode As String, bmcslnos As String, hocode As String, bmccnt As String) As String
            ' Takes pdcode before the bill list, unlike the other status checks in this region.
            Return YesNo(Count("LABSAMPLE WHERE LSC_ACCEPTED = 'Y' AND", bmcslnos, pdcode, bmccnt))
        End Function

        Public Function CheckTestEnteredStatus(bmcslnos As String, pdcode As String, bmccnt As String) As String
            ' "Y" when any lab result row exists for the bill line.
            Return YesNo(CheckLabResultEntry(bmcslnos, pdcode, bmccnt, Nothing))
        End Function

        Public Function CheckScanEnteredStatus(bmcslnos As String, pdcode As String, bmccnt As String) As String
            ' "Y" when any scan result row exists for the bill line.
            Return YesNo(CheckScanResultEntry(bmcslnos, pdcode, bmccnt, Nothing))
        End Function

        Public Function CheckLabResultEntry(bmcslnos As String, pdcode As String, bmccnt As String, hocode As String) As DataTable
            ' Raw count of lab result rows for the line, in BillCOUNT.
            Return Count("LABRESULT WHERE", bmcslnos, pdcode, bmccnt)
        End Function

        Public Function CheckScanResultEntry(bmcslnos As String, pdcode As String, bmccnt As String, hocode As String) As DataTable
            ' Raw count of scan result rows for the line, in BillCOUNT.
            Return Count("SCANRESULT WHERE", bmcslnos, pdcode, bmccnt)
        End Function

#End Region
#Region "Requests"

        ''' <summary>Open refund requests of the bill in the module.</summary>
        Public Function RefundRequestCount(bmcslnos As String, hocode As String, modulecode As String) As String
            ' RFC_MODULESLNO holds one serial, matched as a whole value against the comma list;
            ' the count comes back as text.
            Return Value("SELECT COUNT(*) FROM REFUNDREQMAST m WHERE instr(',' || @1 || ',', ',' || m.RFC_MODULESLNO || ',') > 0 AND m.MH_CODE = @2 AND m.RFC_MODULE = @3 AND " & OpenRequest,
                Csv(bmcslnos), hocode, modulecode)
        End Function

        Public Function GetRequestSlnos(bmcslno As String, hocode As String) As DataTable
            ' An exact match on a single bill serial, not a list; the open request serials come
            ' back in order.
            Return Rows("SELECT m.RRC_SLNO FROM REFUNDREQMAST m WHERE m.RFC_MODULESLNO = @1 AND m.MH_CODE = @2 AND " & OpenRequest & " ORDER BY m.RRC_SLNO", bmcslno, hocode)
        End Function

        ''' <summary>Amount (RFN_RATE) and quantity asked by the open requests for a bill line.</summary>
        Public Function GetTotalQuantityRequested(bmcslno As String, pdcode As String, bmccnt As String, hocode As String, modulecode As String) As DataTable
            ' Both sums are null when no open request covers the line.
            Return Rows("SELECT ROUND(SUM(d.RFN_RATE), 4) AS RFN_RATE, ROUND(SUM(d.RFN_REQQTY), 4) AS RFN_REQQTY FROM REFUNDREQDETL d JOIN REFUNDREQMAST m ON m.RRC_SLNO = d.RRC_SLNO" &
                " WHERE m.RFC_MODULESLNO = @1 AND d.PD_CODE = @2 AND d.BMC_CNT = @3 AND m.MH_CODE = @4 AND m.RFC_MODULE = @5 AND " & OpenRequest, bmcslno, pdcode, bmccnt, hocode, modulecode)
        End Function

        ''' <summary>Open requests already asking for the item.</summary>
        Public Function CheckDuplicateforRefundRequest(bmcslnos As String, pdcode As String, hocode As String) As DataTable
            ' One row per open request line, so the caller sees which bill lines and quantities
            ' are already asked for.
            Return Rows("SELECT m.RRC_SLNO, d.BMC_CNT, d.RFN_REQQTY FROM REFUNDREQDETL d JOIN REFUNDREQMAST m ON m.RRC_SLNO = d.RRC_SLNO" &
                " WHERE instr(',' || @1 || ',', ',' || m.RFC_MODULESLNO || ',') > 0 AND d.PD_CODE = @2 AND m.MH_CODE = @3 AND " & OpenRequest, Csv(bmcslnos), pdcode, hocode)
        End Function

#End Region
#Region "Locks"

        ''' <summary>The lock on the bill held by a screen other than the refund screen (RFGN).</summary>
        Public Function GetMachineDetails(bmcslno As String) As DataTable
            ' Locks held by the refund screen itself are left out, so any row means another screen
            ' holds the bill. TRC_EDUSCODE is a user code that GetScreenAccessedUserDetails can
            ' turn into a name.
            Return Rows("SELECT TRC_MACHINE, TRC_OSUSER, TRC_EDUSCODE FROM TRANSBLOCK WHERE TRC_PKSLNO = @1 AND TRC_SCREEN <> 'RFGN'", bmcslno)
        End Function

        Public Function GetScreenAccessedUserDetails(uscode As String) As String
            ' The user's display name for the code.
            Return Value("SELECT USC_NAME FROM USERS WHERE US_CODE = @1", uscode)
        End Function

        Public Function GetScreenBolckCount(bmcslno As String) As String
            ' Number of refund-screen locks on the bill, returned as text.
            Return Value("SELECT COUNT(*) FROM TRANSBLOCK WHERE TRC_PKSLNO = @1 AND TRC_SCREEN = 'RFGN'", bmcslno)
        End Function

        Public Function GetLockDetails(modulecode As String, screen As String, pkslno As String) As DataTable
            ' LEFT JOIN keeps the lock row even when its user code has no USERS entry; USC_NAME is
            ' then null.
            Return Rows("SELECT b.TRC_MACHINE, b.TRC_WEBSESSIONID, u.USC_NAME, b.TRC_OSUSER FROM TRANSBLOCK b LEFT JOIN USERS u ON u.US_CODE = b.TRC_EDUSCODE" &
                " WHERE b.TRC_MODULE = @1 AND b.TRC_SCREEN = @2 AND b.TRC_PKSLNO = @3", modulecode, screen, pkslno)
        End Function

#End Region
#Region "Patient"

        ''' <summary>The patient's current admission, "" when not admitted.</summary>
        Public Function GetAdmitIpNo(ptno As String) As String
            ' An admission is current while IPC_STATUS is null or empty; if several are, the
            ' latest IPD_DATE wins.
            Return Value("SELECT IP_NO FROM IPADMISSION WHERE PT_NO = @1 AND COALESCE(IPC_STATUS, '') = '' ORDER BY IPD_DATE DESC LIMIT 1", ptno)
        End Function

        ''' <summary>Ipc_Status of the admission, set once discharged.</summary>
        Public Function CheckDischargeStatus(ipno As String) As DataTable
            ' No rows when the admission number is unknown.
            Return Rows("SELECT IPC_STATUS FROM IPADMISSION WHERE IP_NO = @1", ipno)
        End Function

        Public Function GetVisitSlNo(visitdate As Date, ptno As String, hocode As String) As String
            ' Only the day of VSD_DATE is compared; with several visits that day, the highest
            ' serial is taken.
            Return Value("SELECT VSC_SLNO FROM VISIT WHERE date(VSD_DATE) = date(@1) AND PT_NO = @2 AND MH_CODE = @3 ORDER BY VSC_SLNO DESC LIMIT 1", visitdate, ptno, hocode)
        End Function

        ''' <summary>Y when a live OP consolidated bill exists for the patient's visit.</summary>
        Public Function GetBillGenerated(billdate As Date, ptno As String, visitslno As String, hocode As String) As String
            ' The CASE over COUNT always yields one row holding 'Y' or 'N'. Cancelled
            ' consolidations are those marked 'Y'.
            Return Value("SELECT CASE WHEN COUNT(*) > 0 THEN 'Y' ELSE 'N' END FROM OPCONSOLIDATE WHERE PT_NO = @1 AND VSC_SLNO = @2 AND MH_CODE = @3 AND COALESCE(OPC_CANCEL, 'N') <> 'Y'",
                ptno, visitslno, hocode)
        End Function

        ''' <summary>Y when a live OP consolidated bill of that day exists for the patient.</summary>
        Public Function FindConsoleBillGeneration(ptno As String, billdate As Date, hocode As String) As String
            ' Matches on the day of OPD_DATE rather than on a visit.
            Return Value("SELECT CASE WHEN COUNT(*) > 0 THEN 'Y' ELSE 'N' END FROM OPCONSOLIDATE WHERE PT_NO = @1 AND date(OPD_DATE) = date(@2) AND MH_CODE = @3 AND COALESCE(OPC_CANCEL, 'N') <> 'Y'",
                ptno, billdate, hocode)
        End Function

        Private Function PatientAmount(column As String, ptno As String) As String
            ' The column name is pasted into the SQL text, so it must be a PATIENT column; the
            ' three callers pass fixed names. COALESCE on SUM gives "0" for an unknown patient.
            Return Value("SELECT COALESCE(SUM(" & column & "), 0) FROM PATIENT WHERE PT_NO = @1", ptno)
        End Function

        ''' <summary>The patient's pharmacy due, "0" when none.</summary>
        Public Function CheckPharmacyDuePatient(ptno As String, hocode As String) As String
            ' The patient's pharmacy due from PTN_PHARMACYDUE.
            Return PatientAmount("PTN_PHARMACYDUE", ptno)
        End Function

        Public Function GetAvailablePatientAvailableDiscount(ptno As String) As String
            ' The patient's available discount from PTN_AVAILDISC.
            Return PatientAmount("PTN_AVAILDISC", ptno)
        End Function

        Public Function GetPatientDeposit(ptno As String) As String
            ' The patient's deposit from PTN_DEPOSIT.
            Return PatientAmount("PTN_DEPOSIT", ptno)
        End Function

        ''' <summary>Takes the refunded deposit amount from the patient's deposit.</summary>
        Public Function UpdatePatientDeposit(ptno As String, amount As Decimal) As String
            ' A null deposit is treated as 0 before subtracting, and a negative amount raises the
            ' deposit.
            Return DataAccess.ExecuteSql("UPDATE PATIENT SET PTN_DEPOSIT = COALESCE(PTN_DEPOSIT, 0) - @2 WHERE PT_NO = @1", ptno, amount).ToString()
        End Function

        Public Function GetProcedureDeposit(pdcode As String) As DataTable
            ' MAX makes the query return one row even for an unknown code, with PDC_DEPOSIT null.
            Return Rows("SELECT MAX(PDC_DEPOSIT) AS PDC_DEPOSIT FROM PROCMAST WHERE PD_CODE = @1", pdcode)
        End Function

        Public Function GetCustomerDepositor(cucode As String) As DataTable
            ' Same single-row MAX shape as GetProcedureDeposit.
            Return Rows("SELECT MAX(CUC_DEPOSITOR) AS CUC_DEPOSITOR FROM CUSTOMER WHERE CU_CODE = @1", cucode)
        End Function

        ''' <summary>"0" while the user has a cash shift open, else the message to show.</summary>
        Public Function CheckUserShift(now As Date, uscode As String, hocode As String) As String
            ' A shift counts as open when it started at or before the given time and has no close
            ' time.
            Return Value("SELECT CASE WHEN COUNT(*) > 0 THEN '0' ELSE 'Cash shift is not open for the user' END FROM CASHSHIFT" &
                " WHERE US_CODE = @2 AND MH_CODE = @3 AND datetime(CSD_OPEN) <= datetime(@1) AND CSD_CLOSE IS NULL", now, uscode, hocode)
        End Function

#End Region
#Region "Insurance and posting"

        ''' <summary>Co-pay % (IP and OP) and exclude-limit flag of the item's category under the insurance.</summary>
        Public Function GetCoperBasedOnCategory(insslno As String, pdcode As String) As DataTable
            ' No rows when the item's category has no terms under that insurance.
            Return Rows("SELECT c.INS_IPCOPAYPER, c.INS_OPCOPAYPER, c.INC_EXCLUDELIMIT FROM INSCATEGORY c JOIN PROCMAST p ON p.PC_CODE = c.PC_CODE WHERE c.INS_SLNO = @1 AND p.PD_CODE = @2", insslno, pdcode)
        End Function

        ''' <summary>The FA postings done (POC_FLAG LBP lab, OPP OP, IPP IP) up to POD_DATE as dd/MM/yyyy.</summary>
        Public Function GetAccountPostDetails(hocode As String) As DataTable
            ' Dates come back as dd/MM/yyyy text, not as Date values.
            Return Rows("SELECT POC_FLAG, strftime('%d/%m/%Y', POD_DATE) AS POD_DATE FROM ACCOUNTPOST WHERE MH_CODE = @1 ORDER BY POD_DATE", hocode)
        End Function

        Public Function GetConBillDetlsForAccountPost(oucode As String, hocode As String, opcslno As String) As DataTable
            ' The consolidated bill's date as dd/MM/yyyy text, for comparing with the posting
            ' dates.
            Return Rows("SELECT strftime('%d/%m/%Y', OPD_DATE) AS OPD_DATE FROM OPCONSOLIDATE WHERE OPC_SLNO = @1 AND MH_CODE = @2", opcslno, hocode)
        End Function

        Public Function GetDischargeBilldetlsForAccountPost(oucode As String, hocode As String, dmcslno As String) As DataTable
            ' The discharge bill's date as dd/MM/yyyy text, for comparing with the posting dates.
            Return Rows("SELECT strftime('%d/%m/%Y', DMD_DATE) AS DMD_DATE FROM DISCHARGEMAST WHERE DMC_SLNO = @1 AND MH_CODE = @2", dmcslno, hocode)
        End Function

        ''' <summary>Day closes of the counter (and refund's user) on that day: 0 while the day is open.</summary>
        Public Function GetOPDayclose(rfslno As String, countercode As String, oucode As String, uscode As String, closedate As Date, type As String) As Integer
            ' A day close with no user applies to every user, while one with a user applies only
            ' to that user: with @3 "U1", rows for null and for U1 count, but a row for U2 does
            ' not.
            Return CInt(Value("SELECT COUNT(*) FROM DAYCLOSE WHERE CN_CODE = @1 AND OU_CODE = @2 AND COALESCE(US_CODE, @3) = @3 AND date(DCD_DATE) = date(@4)", countercode, oucode, uscode, closedate))
        End Function

#End Region
#Region "Refunds"

        ''' <summary>The saved refund's header with its bill, patient and billing centre.</summary>
        Public Function LoadPatientDetails(rfslno As String) As DataTable
            ' The bill join matches every serial in the refund's list, and ORDER BY with LIMIT 1
            ' keeps the lowest bill serial and billing centre, so one row comes back.
            ' RPN_NONINSRED sums the refund lines that are not under a scheme.
            Return Rows("SELECT f.RFC_SLNO, f.BMC_SLNO, f.RFC_CACR, m.BMC_CACR, m.BM_NO, m.BMD_DATE, f.RF_NO, f.RFD_DATE, f.PT_NO, f.US_CODE, s.SAC_ALIAS, p.SA_CODE, p.PTC_NAME," &
                " o.DOC_NAME, m.DO_CODE, c.CUC_NAME, m.CU_CODE, t.PTC_DESC, f.RFC_PTCODE, b.BCC_DESC, f.RPN_RTPTPAYABLE, f.RFN_NETAMT, f.BMN_RTCREDIT, f.RFN_GROAMT, f.RFN_DISAMT," &
                " (SELECT COALESCE(SUM(RFN_NETAMT), 0) FROM REFUNDDETL WHERE RFC_SLNO = f.RFC_SLNO AND COALESCE(RPC_SCHEME, 'N') <> 'Y') AS RPN_NONINSRED, f.RPN_RTTOTCOPAYMENT," &
                " f.RPN_RTTOTDEDUCT, f.RFC_FINYEAR, f.RFC_CANCEL, f.RFC_REMARKS, m.BMC_EMAIL, m.BMC_MOBILENO, f.RFN_TOTTAX, f.RFN_TOTTAXCH, f.RFN_TOTTAXCR, f.RFC_TAXONNET," &
                " f.RFN_TOTCESS, f.RFN_TOTCESSCH, f.RFN_TOTCESSCR, f.OU_CODE AS OUCODE FROM REFUNDMAST f LEFT JOIN BILLMAST m ON instr(',' || f.BMC_SLNO || ',', ',' || m.BMC_SLNO || ',') > 0" &
                People & " LEFT JOIN BILLCENTRE b ON b.OU_CODE = f.OU_CODE WHERE f.RFC_SLNO = @1 ORDER BY m.BMC_SLNO, b.BC_CODE LIMIT 1", rfslno)
        End Function

        Public Function LoadRefundProcedureDetails(rfslno As String, oucode As String) As DataTable
            ' Refund mode of Items: only the refund's lines, with its refunded quantities and
            ' amounts.
            Return Items(Nothing, rfslno)
        End Function

        ''' <summary>
        ''' "S" saves the refund and its items under the next number and serial, ties the requests it is
        ''' based on to it, gives the discount back to the patient and writes the audit row; "D" cancels the
        ''' refund (RFC_CANCEL of the DTOs), frees its requests and writes the audit row with the reason.
        ''' All in one transaction; returns the serial. An item refunding more than is left throws an
        ''' exception whose inner exception says "Validation".
        ''' </summary>
        Public Function SaveRefundEntry(refund As LabRefundDto, items As List(Of LabRefundDto), applog As ApplogDto, mode As String, insslno As String,
                                        opCreditColl As String, ptno As String, basedOnRequest As Boolean, requestSlnos As String) As String
            ' In cancel mode this is the serial being cancelled. In save mode it is replaced by a
            ' newly built serial.
            Dim slno As String = refund.RFC_SLNO
            ' Every write below goes through db, and Commit runs only when all of them succeed;
            ' any throw exits the Using with Commit unrun.
            Using db As New DataAccess(True)
                ' Any mode other than "S" takes the cancel branch, not only "D".
                If mode = "S" Then
                    ' Rows(0) throws when the outlet has no billing centre. "O" numbers refunds
                    ' per outlet, anything else per counter.
                    Dim scope As String = GetBCCode(refund.OU_CODE).Rows(0)("BLC_BILLNO").ToString()
                    Dim code As String = If(scope = "O", refund.OU_CODE, refund.CN_CODE)
                    ' The number is read before the counter moves. RF_NO is stored on the DTO, so
                    ' the header row and the audit log default both use it.
                    refund.RF_NO = GetLabRefundNo(refund.RFC_CACR, code, scope)
                    ' OR IGNORE leaves an existing counter untouched. Only the first refund for
                    ' this scope, code and type creates one, starting at 0, so the UPDATE below
                    ' always has a row to raise.
                    db.Execute("INSERT OR IGNORE INTO REFUNDNO VALUES (@1, @2, @3, @3, 0)", scope, code, refund.RFC_CACR)
                    ' Moves the counter to the number just issued, so the next GetLabRefundNo
                    ' returns the following number.
                    db.Execute("UPDATE REFUNDNO SET RNN_LASTNO = RNN_LASTNO + 1 WHERE RNC_BILLNO = @1 AND RNC_CODE = @2 AND RNC_TYPE = @3", scope, code, refund.RFC_CACR)
                    ' Built from the current calendar year, not from RFD_DATE.
                    slno = GetLabRefundSlNo(Date.Now.Year, refund.MH_CODE)
                    ' Values in REFUNDMAST's column order
                    Dim header() As Object = {slno, refund.RF_NO, refund.RFD_DATE, refund.RFC_CACR, refund.RFC_TYPE, Csv(refund.BMC_SLNO), refund.OU_CODE, refund.CN_CODE,
                        refund.MH_CODE, refund.US_CODE, refund.blcode, refund.RFC_FINYEAR, ptno, refund.RFC_PTCODE, refund.RFC_CU_CODE, refund.RC_CODE, refund.DMC_SLNO, insslno,
                        refund.vscslno, refund.RFN_GROAMT, refund.RFN_DISAMT, refund.RFN_NETAMT, refund.RPN_RTPTPAYABLE, refund.RPN_RTTOTCOPAYMENT, refund.RPN_RTTOTDEDUCT,
                        refund.BMN_RTCREDIT, refund.RFN_TOTTAXMast, refund.RFN_TOTTAXCHMast, refund.RFN_TOTTAXCRMast, refund.Rfn_Totcessmast, refund.Rfn_Totcesschmast,
                        refund.Rfn_Totcesscrmast, refund.RFN_TAXSPLIT1, refund.RFN_TAXSPLIT2, refund.RFN_TAXSPLIT1CH, refund.RFN_TAXSPLIT2CH, refund.RFN_TAXSPLIT1CR,
                        refund.RFN_TAXSPLIT2CR, refund.RFC_TAXONNET, refund.prevdiscountamt, refund.cuuentdiscountamt, refund.discPatient, refund.creditLimitAmount,
                        refund.issettled, refund.RFN_CASH, refund.RFN_CARD, refund.RFN_CHEQUE, refund.pcollectedcash, refund.BalanceCashReturn, refund.RFC_BANKNAME,
                        refund.RFC_CARDNO, refund.RFC_CARDNAME, refund.RFC_CHQNO, refund.RFC_ACCNO, refund.RFD_CHQDATE, refund.RFD_EXPDATE, refund.ccauthcode, refund.Bp_Code,
                        refund.Bkc_Code, refund.Sw_Code, refund.Bmc_Banktranstype, refund.collectiondate, refund.collectedusercode, refund.collectedcountercode,
                        refund.RFC_PATIENT, refund.RFC_COLLPRINT, refund.RFC_INHOUSE, refund.RFC_CONSOLIDATE, refund.RFC_MACHINE, refund.RFC_OSUSER, refund.RFC_MODULE,
                        refund.RFC_REMARKS, refund.RFC_CANCEL}
                    ' The insert has no column list, so header must follow REFUNDMAST's column
                    ' order exactly, with one value per column; adding, removing or reordering a
                    ' column breaks it.
                    db.Execute("INSERT INTO REFUNDMAST VALUES (" & Params(header.Length) & ")", header)
                    For Each item As LabRefundDto In items
                        ' Values in REFUNDDETL's column order, which the insert below depends on
                        ' just as the header does.
                        Dim detail() As Object = {slno, Csv(item.BMC_SLNO), item.BMC_CNT, item.PD_CODE, item.LB_CODE, item.PDN_RATE, item.PDN_QTY, item.RFN_QTY, item.BMN_DISPER,
                            item.RFN_DISAMT, item.RFN_NETAMT, item.RPC_SCHEME, item.RPN_RTCOPAYMENT, item.RPN_RTDEDUCT, item.RFC_IPOPPKCODE, item.RFC_IPOPPACKAGE,
                            item.RFC_TAXCODE, item.RFN_TAXPER, item.RFN_TOTTAX, item.RFN_TOTTAXCH, item.RFN_TOTTAXCR, item.RFN_TAXSPLITPER, item.RFN_TAXSPLIT1,
                            item.RFN_TAXSPLIT2, item.RFN_TAXSPLIT1CH, item.RFN_TAXSPLIT2CH, item.RFN_TAXSPLIT1CR, item.RFN_TAXSPLIT2CR, item.Rfn_Cessper, item.Rfn_Totcess,
                            item.Rfn_Totcessch, item.Rfn_Totcesscr, item.RFC_CANCEL}
                        db.Execute("INSERT INTO REFUNDDETL VALUES (" & Params(detail.Length) & ")", detail)
                        ' Computed after the line is inserted, so the new quantity is included.
                        ' Example: bill quantity 3, live earlier refunds 2 and this refund 2 give
                        ' 3 − 4 = −1. The header's own RFC_CANCEL decides whether this refund
                        ' counts as live.
                        Dim remaining As Object = db.Scalar("SELECT d.PDN_QTY - (SELECT COALESCE(SUM(r.RFN_QTY), 0) FROM REFUNDDETL r JOIN REFUNDMAST f ON f.RFC_SLNO = r.RFC_SLNO" &
                            " WHERE r.BMC_CNT = d.BMC_CNT AND instr(',' || r.BMC_SLNO || ',', ',' || d.BMC_SLNO || ',') > 0 AND " & LiveRefund & ") FROM BILLDETL d" &
                            " WHERE instr(',' || @1 || ',', ',' || d.BMC_SLNO || ',') > 0 AND d.BMC_CNT = @2", Csv(item.BMC_SLNO), item.BMC_CNT)
                        ' No value means no matching bill line, and that case is not checked.
                        If remaining IsNot Nothing AndAlso Convert.ToDecimal(remaining) < 0 Then
                            ' The inner "Validation" exception lets callers tell this case from
                            ' database errors.
                            Throw New Exception("Refund quantity is more than the quantity left to refund", New Exception("Validation"))
                        End If
                    Next
                    If basedOnRequest Then
                        ' Marks the listed requests as taken, so OpenRequest no longer counts
                        ' them.
                        db.Execute("UPDATE REFUNDREQMAST SET RRC_RFCSLNO = @1 WHERE instr(',' || @2 || ',', ',' || RRC_SLNO || ',') > 0", slno, Csv(requestSlnos))
                    End If
                Else
                    ' A zero count of changed rows means the serial does not exist, which stops
                    ' the cancel before any other write.
                    If db.Execute("UPDATE REFUNDMAST SET RFC_CANCEL = @2 WHERE RFC_SLNO = @1", slno, refund.RFC_CANCEL) = 0 Then Throw New Exception("No refund " & slno)
                    For Each item As LabRefundDto In items
                        ' Each refund line takes the cancel flag of the DTO item with the same
                        ' BMC_CNT.
                        db.Execute("UPDATE REFUNDDETL SET RFC_CANCEL = @3 WHERE RFC_SLNO = @1 AND BMC_CNT = @2", slno, item.BMC_CNT, item.RFC_CANCEL)
                    Next
                    ' Frees the requests tied to this refund, so they count as open again.
                    db.Execute("UPDATE REFUNDREQMAST SET RRC_RFCSLNO = NULL WHERE RRC_RFCSLNO = @1", slno)
                End If
                If Not String.IsNullOrEmpty(refund.discPatient) Then
                    ' discPatient holds the patient number here. Save adds prev − current and
                    ' cancel takes it back: prev 50 and current 20 give +30 on save and −30 on
                    ' cancel.
                    db.Execute("UPDATE PATIENT SET PTN_AVAILDISC = COALESCE(PTN_AVAILDISC, 0) + @2 WHERE PT_NO = @1", refund.discPatient,
                        If(mode = "S", 1, -1) * (refund.prevdiscountamt - refund.cuuentdiscountamt))
                End If
                ' If() falls back only when a log field is Nothing. Before, after and reason
                ' values go in exactly as given.
                Dim log() As Object = {If(applog.APC_MODULE, "LB"), If(applog.APC_DOCNO, refund.RF_NO), If(applog.APD_DOCDATE, refund.RFD_DATE), If(applog.APC_TYPE, "REFUND"),
                    If(applog.APC_ACTION, mode), applog.APC_BEFORE, applog.APC_AFTER, applog.APC_REASON, If(applog.PT_NO, ptno), If(applog.US_CODE, refund.US_CODE),
                    If(applog.CREATED_US_CODE, refund.US_CODE), If(applog.apc_mhcode, refund.MH_CODE), If(applog.APC_MACHINE, refund.RFC_MACHINE),
                    If(applog.APC_OSUSER, refund.RFC_OSUSER), If(applog.APC_MODULEFROM, refund.RFC_MODULE)}
                ' The current local time fills the column after the listed values.
                db.Execute("INSERT INTO APPLOG VALUES (" & Params(log.Length) & ", datetime('now', 'localtime'))", log)
                ' Reached only after every insert, update and the quantity check have passed.
                db.Commit()
            End Using
            ' The new serial in save mode, the given one in cancel mode.
            Return slno
        End Function

#End Region

    End Class

End Namespace
