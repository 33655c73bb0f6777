Namespace Cylaza.Mediware.CAS.Domain

    Friend Module Db

        Friend Function Rows(sql As String, ParamArray args() As Object) As DataTable
            Return DataAccess.GetTable(sql, args)
        End Function

        ''' <summary>The first value of the first row as text, "" when there is none.</summary>
        Friend Function Value(sql As String, ParamArray args() As Object) As String
            Return Convert.ToString(DataAccess.GetScalar(sql, args))
        End Function

        ''' <summary>A serial list such as "'101','102'" as "101,102", for instr(',' || @n || ',', ...).</summary>
        Friend Function Csv(slnos As String) As String
            Return (slnos & "").Replace("'", "").Replace(" ", "")
        End Function

        ''' <summary>"@1, @2, ... @n" for an INSERT's n values.</summary>
        Friend Function Params(n As Integer) As String
            Return String.Join(", ", Enumerable.Range(1, n).Select(Function(i) "@" & i))
        End Function

        ''' <summary>The signed-in user's hospital; Nothing outside a request, which matches any.</summary>
        Friend Function SessionHo() As Object
            Return HttpContext.Current?.Session?.Item("HoCode")
        End Function

    End Module

    Public Class HospitalBLL

        Public Function Retrieve(criteria As Criteria) As List(Of HospitalDto)
            Dim list As New List(Of HospitalDto)
            For Each r As DataRow In Rows("SELECT MHN_DECIMAL FROM HOSPITAL WHERE MH_CODE = COALESCE(@1, MH_CODE) ORDER BY MH_CODE", SessionHo()).Rows
                list.Add(New HospitalDto With {.HospitalDecimal = Convert.ToInt32(r("MHN_DECIMAL"))})
            Next
            Return list
        End Function

        Public Function GetTaxSettings(hocode As String) As DataTable
            Return Rows("SELECT MHC_GST, MHC_DIGITALBILL FROM HOSPITAL WHERE MH_CODE = @1", hocode)
        End Function

    End Class

    Public Class OPBillBLL

        ''' <summary>The hospital's OP working date (today while none is set).</summary>
        Public Function GetDate() As DataTable
            Return Rows("SELECT COALESCE(date(OPD_WDATE), date('now', 'localtime')) AS OPD_WDATE FROM HOSPITAL WHERE MH_CODE = COALESCE(@1, MH_CODE) ORDER BY MH_CODE LIMIT 1", SessionHo())
        End Function

        ''' <summary>The first month (1-12) of the hospital's financial year.</summary>
        Public Function GetHON_FMONTH() As Integer
            Return CInt(Value("SELECT HON_FMONTH FROM HOSPITAL WHERE MH_CODE = COALESCE(@1, MH_CODE) ORDER BY MH_CODE LIMIT 1", SessionHo()))
        End Function

        ''' <summary>Takes (or takes again) the lock of the document for this machine, user and session.</summary>
        Public Function InsertBlockForEditing(dto As OPBillDto, connection As String) As Boolean
            Return DataAccess.ExecuteSql("INSERT OR REPLACE INTO TRANSBLOCK VALUES (@1, @2, @3, @4, @5, @6, @7, @8, @9, datetime('now', 'localtime'))",
                dto.trc_module, dto.trc_screen, dto.trc_pkslno, dto.trc_MACHINE, dto.trc_OSUSER, dto.trc_EDUSCODE,
                HttpContext.Current?.Session?.SessionID, dto.opn_orasid, dto.opn_oraSERIAL) > 0
        End Function

        ''' <summary>Releases the document's lock taken from Cur_Machine; True when none is left.</summary>
        Public Function DeleteBlockForEditing(dto As OPBillDto, connection As String) As Boolean
            DataAccess.ExecuteSql("DELETE FROM TRANSBLOCK WHERE TRC_MODULE = @1 AND TRC_SCREEN = @2 AND TRC_PKSLNO = @3 AND TRC_MACHINE = @4",
                dto.trc_module, dto.trc_screen, dto.trc_pkslno, dto.Cur_Machine)
            Return Value("SELECT COUNT(*) FROM TRANSBLOCK WHERE TRC_MODULE = @1 AND TRC_SCREEN = @2 AND TRC_PKSLNO = @3 AND TRC_MACHINE = @4",
                dto.trc_module, dto.trc_screen, dto.trc_pkslno, dto.Cur_Machine) = "0"
        End Function

    End Class

    Public Class PharmacyBLL

        Public Function GetCoPayDetailsFromPatInsurance(insslno As String, hocode As String, sccode As String) As DataTable
            Return Rows("SELECT INS_SLNO, IP_COPERBASEDON, OP_COPERBASEDON FROM PATINSURANCE WHERE INS_SLNO = @1 AND MH_CODE = @2", insslno, hocode)
        End Function

    End Class

    Public Class RefundRequestBLL

        ''' <summary>
        ''' Open refund requests matching the given SQL condition on REFUNDREQMAST, of the module, with the
        ''' cancel flag given; approval "ALL" or the RFC_APPROVED wanted.
        ''' </summary>
        Public Function GetProcedureForRefundRequestApproval(where As String, hocode As String, modulecode As String, cancel As String, approval As String) As DataTable
            Return Rows("SELECT RRC_SLNO, RFC_MODULESLNO, RRC_REFMODE, RFC_APPROVED FROM REFUNDREQMAST WHERE (" & where & ") AND MH_CODE = @1 AND RFC_MODULE = @2 AND COALESCE(RRC_CANCEL, 'N') = @3 AND RRC_RFCSLNO IS NULL AND (@4 = 'ALL' OR COALESCE(RFC_APPROVED, 'N') = @4)",
                hocode, modulecode, cancel, approval)
        End Function

    End Class

    Public Class MedicineReturnBLL

        ''' <summary>The patient's current admission, "" when not admitted.</summary>
        Public Function findIpno(ptno As String) As String
            Return New BillingBLL().GetAdmitIpNo(ptno)
        End Function

    End Class

    Public Class MenuBLL

        ''' <summary>The special rights (CMENU_UNIQUEID) the user holds in the module's menu of that type.</summary>
        Public Function GetUserMenuData(hocode As String, uscode As String, usname As String, modulecode As String, type As String, parent As String) As DataTable
            Return Rows("SELECT CMENU_UNIQUEID FROM USERMENU WHERE MH_CODE = @1 AND US_CODE = @2 AND CMENU_MODULE = @3 AND CMENU_TYPE = @4", hocode, uscode, modulecode, type)
        End Function

    End Class

End Namespace
