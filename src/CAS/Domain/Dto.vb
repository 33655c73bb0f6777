Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>A lab refund header, or one refunded item (with the header's serial).</summary>
    Public Class LabRefundDto
        ''' <summary>
        ''' Amounts and flags in this group are carried as text, not numbers.
        ''' </summary>
        Public RFC_SLNO, RF_NO, RFC_CACR, RFC_TYPE, BMC_SLNO, DMC_SLNO, OU_CODE, CN_CODE, MH_CODE, US_CODE, blcode,
            RC_CODE, RFC_FINYEAR, RFC_PATIENT, RFC_CU_CODE, RFC_PTCODE, PTNO, insslno, vscslno, RFC_REMARKS,
            RFC_CANCEL, RFC_COLLPRINT, RFC_INHOUSE, RFC_CONSOLIDATE, RFC_MACHINE, RFC_OSUSER, RFC_MODULE As String
        Public RFN_GROAMT, RFN_DISAMT, RFN_NETAMT, RPN_RTPTPAYABLE, RPN_RTTOTCOPAYMENT, RPN_RTTOTDEDUCT, BMN_RTCREDIT,
            creditLimitAmount, issettled, discPatient, RFC_TAXONNET, RFN_TOTTAXMast, RFN_TOTTAXCHMast, RFN_TOTTAXCRMast,
            Rfn_Totcessmast, Rfn_Totcesschmast, Rfn_Totcesscrmast As String
        ' Payment
        Public RFN_CASH, pcollectedcash, RFN_CARD, RFN_CHEQUE, BalanceCashReturn, RFC_BANKNAME, RFC_CARDNO,
            RFC_CARDNAME, RFC_CHQNO, RFC_ACCNO, ccauthcode, Bp_Code, Bkc_Code, Sw_Code, Bmc_Banktranstype,
            collectedusercode, collectedcountercode As String
        ''' <summary>
        ''' A plain Date, so when unset it holds Date's default, 01/01/0001.
        ''' </summary>
        Public RFD_DATE As Date
        ''' <summary>
        ''' Nullable, so Nothing means no value was given.
        ''' </summary>
        Public collectiondate, RFD_CHQDATE, RFD_EXPDATE As Date?
        ' Item
        Public BMC_CNT, PD_CODE, LB_CODE, PDN_RATE, PDN_QTY, RFN_QTY, BMN_DISPER, RPC_SCHEME, RPN_RTCOPAYMENT,
            RPN_RTDEDUCT, RFC_IPOPPKCODE, RFC_IPOPPACKAGE, billcategory, RFC_TAXCODE, RFN_TAXPER, Rfn_Cessper,
            Rfn_Totcess, Rfn_Totcessch, Rfn_Totcesscr As String
        ''' <summary>
        ''' The tax splits and discount amounts are Decimal and start at 0.
        ''' </summary>
        Public RFN_TOTTAX, RFN_TOTTAXCH, RFN_TOTTAXCR, RFN_TAXSPLITPER, RFN_TAXSPLIT1, RFN_TAXSPLIT2, RFN_TAXSPLIT1CH,
            RFN_TAXSPLIT2CH, RFN_TAXSPLIT1CR, RFN_TAXSPLIT2CR, prevdiscountamt, cuuentdiscountamt As Decimal
    End Class

    ''' <summary>An audit row.</summary>
    Public Class ApplogDto
        Public APC_MODULE, APC_DOCNO, APC_TYPE, APC_BEFORE, APC_ACTION, APC_AFTER, PT_NO, US_CODE, APC_REASON,
            CREATED_US_CODE, apc_mhcode, APC_MACHINE, APC_OSUSER, APC_MODULEFROM As String
        ''' <summary>
        ''' Nothing means the audit row has no document date.
        ''' </summary>
        Public APD_DOCDATE As Date?
    End Class

    ''' <summary>A lock of a document (trc_pkslno) by a screen; Cur_Machine is the releasing machine.</summary>
    Public Class OPBillDto
        ''' <summary>
        ''' InsertBlockForEditing writes the first nine fields in TRANSBLOCK's column order, using
        ''' the session ID in place of the session field. DeleteBlockForEditing matches TRC_MACHINE
        ''' against Cur_Machine, not trc_MACHINE.
        ''' </summary>
        Public trc_module, trc_screen, trc_pkslno, trc_MACHINE, trc_OSUSER, trc_EDUSCODE, opn_orasid, opn_oraSERIAL,
            Cur_Machine As String
    End Class

    Public Class UserRightsDto
        ''' <summary>
        ''' GetUserRightsByUniqueid sets each flag only when its column is "Y". All stay False when
        ''' no rights row exists.
        ''' </summary>
        Public Add, Edit, Delete As Boolean
    End Class

    Public Class HospitalDto
        ''' <summary>
        ''' Retrieve fills this from MHN_DECIMAL with Convert.ToInt32, one instance per matching
        ''' hospital.
        ''' </summary>
        Public HospitalDecimal As Integer
    End Class

End Namespace
