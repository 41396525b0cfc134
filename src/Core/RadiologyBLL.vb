Imports Npgsql
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class RadiologyBLL
        ''' <summary>The radiology outlet of the hospital, or "" when it has none.</summary>
        Public Function GetRadiooutlet(ByVal HoCode As String) As String
            Return Convert.ToString(GetValue("SELECT outlet_code FROM outlet WHERE ho_code=@ho AND module='RD' ORDER BY outlet_code LIMIT 1", "ho", HoCode))
        End Function

        ''' <summary>The hospital's doctor-only flag with the doctor mapped to the user (NULL when none).</summary>
        Public Function GetDrWiseViewStatus(ByVal HoCode As String, ByVal UserCode As String) As DataTable
            Return GetTable("SELECT h.mhc_showveri_dronly, u.do_code FROM hospital h LEFT JOIN app_user u ON u.us_code=@us WHERE h.ho_code=@ho", "ho", HoCode, "us", UserCode)
        End Function

        Public Function GetRADBackdaysParameter(ByVal HoCode As String) As Integer
            Return CInt(If(GetValue("SELECT rad_backdays FROM hospital WHERE ho_code=@ho", "ho", HoCode), 0))
        End Function

        ''' <summary>The categories of a procedure type; an empty code gives them all.</summary>
        Public Function GetProcedureCategory(ByVal strType As String, ByVal strCode As String) As DataTable
            Return GetTable("SELECT pc_code, pcc_desc FROM procedure_category WHERE pc_type=@type AND (@code='' OR pc_code=@code) ORDER BY pcc_desc", "type", strType, "code", strCode)
        End Function

        ''' <summary>
        ''' The unverified results of the outlet billed from the start of dateFrom to the end of dateTo,
        ''' in the groups of strGroups (quoted and comma-separated, as "'A','B'"; empty for any group)
        ''' and of the category when one is given.
        ''' </summary>
        Public Function GetResultVerificationList(ByVal OutletCode As String, ByVal strGroups As String, ByVal dateFrom As Date, ByVal dateTo As Date, ByVal CategoryCode As String) As DataTable
            Dim lstGroups As New List(Of String)
            For Each strPart As String In strGroups.Split(","c)
                Dim strCode As String = strPart.Trim()
                If strCode.StartsWith("'") AndAlso strCode.EndsWith("'") AndAlso strCode.Length > 1 Then
                    strCode = strCode.Substring(1, strCode.Length - 2).Replace("''", "'")
                End If
                If strCode.Length > 0 Then lstGroups.Add(strCode)
            Next
            Return GetTable("SELECT * FROM rad_result WHERE outlet_code=@outlet AND src_verified='N'" &
                            " AND bmd_date >= @from AND bmd_date < @to AND (cardinality(@groups) = 0 OR pg_code = ANY(@groups))" &
                            " AND (@category = '' OR pc_code=@category)",
                            "outlet", OutletCode, "from", dateFrom.Date, "to", dateTo.Date.AddDays(1),
                            "groups", lstGroups.ToArray(), "category", If(CategoryCode, ""))
        End Function

        Public Function GetRadiologyParaMeterSettings(ByVal HoCode As String, ByVal OutletCode As String) As RadiologyParameterDTO
            Dim dtoParam As New RadiologyParameterDTO
            Dim objValue As Object = GetValue("SELECT order_accept_result_entry FROM rad_parameter WHERE ho_code=@ho AND outlet_code=@outlet", "ho", HoCode, "outlet", OutletCode)
            If objValue IsNot Nothing Then dtoParam.orderAcceptenceRequResultEntry = objValue.ToString()
            Return dtoParam
        End Function

        ''' <summary>Marks every listed scan verified in one transaction; False, with nothing saved, on an error.</summary>
        Public Function SaveRadiologyResultVerification(ByVal lstVerify As List(Of RadiologyResultVerificatioDTO)) As Boolean
            Using con As NpgsqlConnection = OpenConnection(), trn As NpgsqlTransaction = con.BeginTransaction()
                Try
                    For Each dtoVerify As RadiologyResultVerificatioDTO In lstVerify
                        Using cmd As New NpgsqlCommand("UPDATE rad_result SET src_verified=@status, src_verifiedby=@us, src_verifiedon=now() WHERE scan_no=@scan", con, trn)
                            AddParameters(cmd, {"status", dtoVerify.ChkStatus, "us", dtoVerify.usCode, "scan", dtoVerify.ScanNo})
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    trn.Commit()
                    Return True
                Catch ex As Exception
                    trn.Rollback()
                    Call New GenFunction().AddToLogFile("Method : SaveRadiologyResultVerification , Exception: " & ex.Message, ex, "", "")
                    Return False
                End Try
            End Using
        End Function
    End Class
End Namespace
