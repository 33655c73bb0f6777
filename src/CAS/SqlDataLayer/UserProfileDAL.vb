Namespace Cylaza.Mediware.CAS.SqlDataLayer

    Public Class UserProfileDAL

        ''' <summary>The user's add, edit and delete rights on a screen (uniqueid) of a menu; none without a row.</summary>
        Public Function GetUserRightsByUniqueid(uscode As String, menu As String, uniqueid As String, hocode As String) As UserRightsDto
            Dim rights As New UserRightsDto
            Dim dt As DataTable = DataAccess.GetTable("SELECT URC_ADD, URC_EDIT, URC_DELETE FROM USERRIGHTS WHERE US_CODE = @1 AND URC_MENU = @2 AND URC_UNIQUEID = @3 AND MH_CODE = @4", uscode, menu, uniqueid, hocode)
            If dt.Rows.Count > 0 Then
                rights.Add = dt.Rows(0)("URC_ADD").ToString() = "Y"
                rights.Edit = dt.Rows(0)("URC_EDIT").ToString() = "Y"
                rights.Delete = dt.Rows(0)("URC_DELETE").ToString() = "Y"
            End If
            Return rights
        End Function

    End Class

End Namespace
