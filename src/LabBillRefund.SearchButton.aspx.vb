' Handles the search click by clearing request-based and transaction state, loading bill details
' by one of two paths, applying edit/delete rights, then showing the copay panel that matches
' hfcopabased.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports System.Linq
Imports CylazaFx40.Sysatro.CAS.Core
Imports CylazaFx40.Sysatro.CAS.Domain

Partial Class Billing_LabBillRefund
    Inherits System.Web.UI.Page


    Protected Sub btSearch_ServerClick(sender As Object, e As EventArgs) Handles btSearch.ServerClick
        Dim pres As String = "N"
        _IsBasedOnRequest = False
        _RequestSlnos = ""
        CheckedForRequest = False
        RemoveTransactionBlock()
        hdnrfcslno.Value = ""
        ' A "from" request value of "opref" selects the consolidated-refund loader; any other or
        ' absent value uses the regular one.
        If Request("from") = "opref" Then
            GettingBillingDetailsForConsildateRefund()
        Else
            GettingBillingDetails()
        End If

        EditDelRights()


        ' Val returns 0 for non-numeric text, so an unparseable bill number skips the panel logic.
        If hfinsslno.Value <> "" AndAlso Val(txtBill.Text) > 0 Then
            _genFun.RunScript(Me, "$('#DivCopayNet').show();", True)
            ' N, G and D each show one panel and hide the others; any other value leaves only the
            ' DivCopayNet show above.
            If hfcopabased.Value = "N" Then
                _genFun.RunScript(Me, "$('#DivCopayNet').show(); $('#DivCopayGross').hide();$('#DivDiscountAftCopay').hide();", True)

            ElseIf hfcopabased.Value = "G" Then
                _genFun.RunScript(Me, "$('#DivCopayGross').show(); $('#DivCopayNet').hide();$('#DivDiscountAftCopay').hide();", True)

            ElseIf hfcopabased.Value = "D" Then
                _genFun.RunScript(Me, "$('#DivDiscountAftCopay').show(); $('#DivCopayNet').hide();$('#DivCopayGross').hide();", True)
            End If
        End If

    End Sub

End Class
