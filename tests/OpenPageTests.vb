Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Opening the page.</summary>
Public Class OpenPageTests

    ''' <summary>
    ''' Takes the first select with this name up to its closing tag and joins its one-character
    ''' option values in document order, for example C,R,I,O.
    ''' </summary>
    Private Shared Function Options(client As PageClient, name As String) As String
        Dim list = Regex.Match(client.Html, "<select name=""" & name & """.*?</select>", RegexOptions.Singleline).Value
        Return String.Join(",", Regex.Matches(list, "value=""(\w)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Function

    <Fact>
    Public Sub OpensWithListsFromBillSettingsAndNextRefundNumber()
        ' Sets the outlet's BCC_COMPLITYPE to N for this test only; the Finally restores Y so
        ' later tests see the seeded value.
        PageClient.Query("UPDATE BILLCENTRE SET BCC_COMPLITYPE = 'N' WHERE OU_CODE = 'LAB'")
        Try
            Dim client = PageClient.SignedIn()
            client.Get(PageClient.PagePath)
            Assert.Equal("C,R,I,O", Options(client, "ddlbilltype"))
            Assert.Equal("C,R,I,O", Options(client, "ddlrefundtype"))
            Dim numbering = PageClient.Query("SELECT RNC_PREFIX, RNN_LASTNO FROM REFUNDNO WHERE RNC_CODE = 'C1' AND RNC_TYPE = 'C'").Rows(0)
            ' The expected text is the prefix followed by the last used number plus one, padded to
            ' six digits, so 41 becomes 000042. Matching between > and < requires the label to
            ' hold exactly that.
            Assert.Contains(">" & numbering(0) & (CInt(numbering(1)) + 1).ToString("000000") & "<", client.Element("lblBillNo"))
        Finally
            PageClient.Query("UPDATE BILLCENTRE SET BCC_COMPLITYPE = 'Y' WHERE OU_CODE = 'LAB'")
        End Try
    End Sub

    <Fact>
    Public Sub WithoutSignInGoesToSignIn()
        Dim client As New PageClient()
        client.Get(PageClient.PagePath)
        ' HttpClient follows the redirect, so LastUrl is the sign-in address, with the page to
        ' return to carried in ReturnUrl.
        Assert.StartsWith("/SignIn.aspx?ReturnUrl=", client.LastUrl)
    End Sub

    <Fact>
    Public Sub InPatientDisabledVariantSelectsAndLocksBothLists()
        Dim client = PageClient.SignedIn()
        client.Get(PageClient.PagePath & "?BType=IP&Disable=1")
        For Each name In {"ddlbilltype", "ddlrefundtype"}
            ' Unlike Options, this pattern keeps the select's own attributes in the match, so the
            ' disabled check can see them.
            Dim list = Regex.Match(client.Html, "<select name=""" & name & """[^>]*>.*?</select>", RegexOptions.Singleline).Value
            Assert.Contains("disabled=""disabled""", list)
            Assert.Contains("selected=""selected"" value=""I""", list)
        Next
    End Sub
End Class
