Imports System.Data
Imports System.Data.Common
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The portal's users, a hospital's master lists, its payment gateways and its portal settings.</summary>
    Public Class PortalUserBLL

        ''' <summary>The users whose name holds filter: the active ones, or all when allUsers is "Y".</summary>
        Public Function GetUsers(ByVal filter As String, ByVal allUsers As Char) As DataTable
            ' @p1 carries allUsers as text, so Y makes the OR true on every row and drops the
            ' ACTIVE test. An empty filter becomes the pattern %%, which matches every user whose
            ' name is not NULL.
            Return GetTable("SELECT US_CODE, USC_NAME FROM PORTALUSER WHERE USC_NAME LIKE @p0 AND (@p1 = 'Y' OR ACTIVE = 'Y') ORDER BY USC_NAME", Holding(filter), CStr(allUsers))
        End Function

        Public Function GetOutlets(ByVal mhCode As String) As DataTable
            ' NewCommand sends an empty mhCode as NULL, and MH_CODE = NULL matches no row. The
            ' same holds for every list here keyed by mhCode.
            Return GetTable("SELECT OU_CODE, OUC_DESC FROM OUTLET WHERE MH_CODE = @p0 ORDER BY OUC_DESC", mhCode)
        End Function

        Public Function GetBillCounters(ByVal mhCode As String) As DataTable
            Return GetTable("SELECT BC_CODE, BCC_DESC, OUTLETWISE_ITEMS FROM BILLCOUNTER WHERE MH_CODE = @p0 ORDER BY BCC_DESC", mhCode)
        End Function

        Public Function GetOPCounters(ByVal mhCode As String) As DataTable
            Return GetTable("SELECT CN_CODE, CNC_DESC FROM OPCOUNTER WHERE MH_CODE = @p0 ORDER BY CNC_DESC", mhCode)
        End Function

        Public Function GetProceduresForConsultation(ByVal mhCode As String) As DataTable
            ' The empty filter becomes %%, so every procedure of the hospital is listed.
            Return GetProcedures(mhCode, "")
        End Function

        ''' <summary>The hospital's procedures whose name holds filter.</summary>
        Public Function GetProcedures(ByVal mhCode As String, ByVal filter As String) As DataTable
            Return GetTable("SELECT PD_CODE, PDC_DESC FROM PROCEDURES WHERE MH_CODE = @p0 AND PDC_DESC LIKE @p1 ORDER BY PDC_DESC", mhCode, Holding(filter))
        End Function

        ''' <summary>The folders whose name holds filter, less the numbers of the comma list selIds ("-1,4,7").</summary>
        Public Function GetFileNames(ByVal filter As String, ByVal selIds As String) As DataTable
            ' The pattern takes @p0 and each kept number takes the next index. For example, selIds
            ' -1,4,7 yields values {pattern, -1, 4, 7} and NOT IN (@p1, @p2, @p3).
            Dim values As New List(Of Object) From {Holding(filter)}
            Dim names As New List(Of String)
            ' Split is called on selIds, so it must not be Nothing. Blank entries, such as the one
            ' after a trailing comma, are skipped, and Val turns non-numeric text into 0.
            For Each id As String In selIds.Split(","c)
                If id.Trim.Length > 0 Then
                    names.Add("@p" & values.Count)
                    values.Add(CLng(Val(id)))
                End If
            Next
            ' When no number was kept, the NOT IN part is left out entirely rather than written as
            ' an empty list.
            Return GetTable("SELECT PHY_SLNO, PHY_DESC FROM PHYSICALFOLDER WHERE PHY_DESC LIKE @p0" &
                            If(names.Count = 0, "", " AND PHY_SLNO NOT IN (" & String.Join(", ", names) & ")") & " ORDER BY PHY_DESC", values.ToArray())
        End Function

        ''' <summary>The folders permitted for patient view whose name holds filter.</summary>
        Public Function GetAttachmentFoders(ByVal filter As String) As DataTable
            ' The inner join keeps only folders that have a PORTALATTACHMENT row, which
            ' SaveGeneralSettings writes for permitted folders.
            Return GetTable("SELECT F.PHY_SLNO, F.PHY_DESC FROM PHYSICALFOLDER F JOIN PORTALATTACHMENT A ON A.PHY_SLNO = F.PHY_SLNO WHERE F.PHY_DESC LIKE @p0 ORDER BY F.PHY_DESC", Holding(filter))
        End Function

        ''' <summary>
        ''' The hospital's gateways of the given type whose name holds filter, with the hospital's
        ''' name as CLINICNAME and DEFAULTVAL "Y" for the gateway its settings hold.
        ''' </summary>
        Public Function GetSavedGateways(ByVal mhCode As String, ByVal filter As String, ByVal gatewayType As String) As DataTable
            ' The LEFT JOIN keeps gateways of a hospital that has no settings row. There S.PG_SLNO
            ' is NULL, the comparison is not true, and every gateway gets DEFAULTVAL N.
            Return GetTable("SELECT G.PG_SLNO, G.PGC_PAYGATEWAYNAME, G.PGC_MERCHANTKEY, G.PGC_HASHKEY, G.PGC_SERVICEPROVIDER, G.PGC_SENTURL, G.PGC_SUCCESSURL," &
                            " G.PGC_FAILUREURL, G.PGC_ACTIVE, M.MHC_NAME AS CLINICNAME, CASE WHEN G.PG_SLNO = S.PG_SLNO THEN 'Y' ELSE 'N' END AS DEFAULTVAL" &
                            " FROM PAYMENTGATEWAY G JOIN MULTIHOSPITAL M ON M.MH_CODE = G.MH_CODE LEFT JOIN PORTALSETTINGS S ON S.MH_CODE = G.MH_CODE" &
                            " WHERE G.MH_CODE = @p0 AND G.PGC_PAYGATEWAYNAME LIKE @p1 AND G.PGC_TYPE = @p2 ORDER BY G.PG_SLNO", mhCode, Holding(filter), gatewayType)
        End Function

        ''' <summary>
        ''' Adds (Mode "N") or edits (Mode "E") a gateway of the hospital. Returns whether it was
        ''' stored, or the reason it was refused.
        ''' </summary>
        Public Function SaveEditPaymentGateWay(ByVal dto As PortalPGSettingsDTO) As Object
            ' A new gateway uses -1. An edit uses the gateway's own number, so the duplicate test
            ' skips that row and the gateway may keep its name.
            Dim slno As Object = If(dto.Mode = "E", CObj(dto.Pg_Slno), -1)
            If GetTable("SELECT PG_SLNO FROM PAYMENTGATEWAY WHERE MH_CODE = @p0 AND PGC_PAYGATEWAYNAME = @p1 AND PG_SLNO <> @p2", dto.MultiHospitalCode, dto.Pg_Name, slno).Rows.Count > 0 Then
                ' A refusal comes back as text while a store comes back as a Boolean, so callers
                ' must test the type of the result.
                Return "Payment gateway " & dto.Pg_Name & " already exists for this hospital"
            End If
            ' One array serves both statements. The INSERT names only @p0 to @p8, so slno at @p9
            ' matters only to the UPDATE. Empty fields, such as an unset failure URL, are stored
            ' as NULL.
            Dim values() As Object = {dto.Pg_Name, dto.Pg_MerchantId, dto.Pg_SaltKey, dto.Pg_ServiceProvider, dto.Pg_BaseUrl, dto.Pg_SuccessUrl, dto.Pg_FailureUrl, dto.Pg_Active, dto.MultiHospitalCode, slno}
            Using con As DbConnection = Connect()
                Select Case dto.Mode
                    Case "N"
                        Return Execute(con, "INSERT INTO PAYMENTGATEWAY (PGC_PAYGATEWAYNAME, PGC_MERCHANTKEY, PGC_HASHKEY, PGC_SERVICEPROVIDER, PGC_SENTURL, PGC_SUCCESSURL, PGC_FAILUREURL, PGC_ACTIVE, MH_CODE)" &
                                       " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", values) > 0
                    Case "E"
                        ' MH_CODE in the WHERE keeps an edit from reaching another hospital's
                        ' gateway with the same number. No match affects 0 rows and so returns
                        ' False.
                        Return Execute(con, "UPDATE PAYMENTGATEWAY SET PGC_PAYGATEWAYNAME = @p0, PGC_MERCHANTKEY = @p1, PGC_HASHKEY = @p2, PGC_SERVICEPROVIDER = @p3, PGC_SENTURL = @p4," &
                                       " PGC_SUCCESSURL = @p5, PGC_FAILUREURL = @p6, PGC_ACTIVE = @p7 WHERE MH_CODE = @p8 AND PG_SLNO = @p9", values) > 0
                End Select
            End Using
            ' This line is reached only for a Mode other than N or E, after the duplicate test has
            ' already run.
            Return False
        End Function

        ''' <summary>
        ''' The hospital's settings in one row (none when it has no stored settings), with its
        ''' advance booking days and locations, ADVEXST, CONSEXST and REGEXST "Y" where that fee's
        ''' procedure is set.
        ''' </summary>
        Public Function GetPortalGeneralSettings(ByVal mhCode As String) As DataTable
            ' The inner join returns no row when the hospital has no settings. Each flag is Y only
            ' for a stored code, and an empty procedure code was stored as NULL, so it reads N.
            Return GetTable("SELECT S.*, M.MHN_MAXFUTUREAPPOINTDAYS, M.MHC_LOCATIONS," &
                            " CASE WHEN S.PSC_ADVCODE IS NULL THEN 'N' ELSE 'Y' END AS ADVEXST," &
                            " CASE WHEN S.PSC_CONCODE IS NULL THEN 'N' ELSE 'Y' END AS CONSEXST," &
                            " CASE WHEN S.PSC_REGCODE IS NULL THEN 'N' ELSE 'Y' END AS REGEXST" &
                            " FROM PORTALSETTINGS S JOIN MULTIHOSPITAL M ON M.MH_CODE = S.MH_CODE WHERE S.MH_CODE = @p0", mhCode)
        End Function

        ''' <summary>
        ''' Stores the hospital's settings: Mode "S" inserts them, "U" updates them. Advance booking
        ''' days and location go to the hospital's own row; with attachments on, ListOfAttachments
        ''' becomes the folders permitted for patient view.
        ''' </summary>
        Public Function SaveGeneralSettings(ByVal dto As PortalGenSettingsDTO) As Boolean
            ' columns and values are parallel, with 34 entries each. Entry i of both pairs with
            ' @pi, so a new setting must be added to both at the same place, and MH_CODE must stay
            ' last.
            Dim columns() As String = {"PSN_APPGRACEDAY", "PSC_DEFPORTALUSCODE", "PSC_ALLOWREGISTRATION", "PSC_ENABLELABRESULT", "PSC_ENABLEBBDONAR",
                "PSC_ENABLETREATMENTVIEW", "PSC_DEFPORTALOUCODE", "PSC_DEFPORTALDOCODE", "PSC_ENABLEPACKAGEBOOKING", "PSC_DEFPORTLBCODE", "PSC_ENABLERADRESULT",
                "PSC_ENABLETABULARVIEW", "PSC_ENABLEPFILEATTACHMENTS", "PSC_RESULTAFTERDRVIEW", "PSC_OPCNTRCODE", "PSC_DISTRIBUTED", "PSC_OTPGENERATIONREQ",
                "PSC_INSURANCE", "PSC_ENABLEMOBILEVALIDATION", "PSN_VALIDMOBILEDIGITS", "PSC_DEFCOUNTRYCODE", "PSC_PAYMENT", "PSC_ADVCODE", "PSN_ADVFEE",
                "PSC_CONCODE", "PSN_CONFEE", "PSC_REGCODE", "PSN_REGFEE", "PSN_APPAMOUNT", "PSC_PAYGATEWAY", "PG_SLNO", "PSC_PAYGATEWAYNAME", "PSC_DEFAULTHOSPITAL", "MH_CODE"}
            Dim values() As Object = {dto.GracePeriod, dto.UserCode, dto.NewUser, dto.LabResult, dto.DonorRegistration,
                dto.TreatmentView, dto.OuCode, dto.DoCode, dto.PackageRequired, dto.LabBillingOutletCode, dto.EnableRadResult,
                dto.EnableTabularView, dto.EnableFileAttachments, dto.ResultViewAfterDrView, dto.OPCounterCode, dto.AllowDistributedDB, dto.AllowOTPGeneration,
                dto.AllowInsValidation, dto.EnableMobileNoValidation, dto.NoofValidDigits, dto.DefCountryCode, dto.Payment, dto.AdvBookingProcedure, dto.AdvBookingAmt,
                dto.ConsultationProcedure, dto.ConsultationAmt, dto.RegistrationProcedure, dto.RegistrationAmt, dto.FeeAmt, dto.GateWay, dto.PaymentGatewayCode, dto.PaymentGatewayName, dto.DefaultHospital, dto.MultiHospitalCode}
            Dim params As New List(Of String)
            Dim assignments As New List(Of String)
            ' The loop stops one short of the end, which leaves MH_CODE out of the SET list. With
            ' 34 columns it writes @p0 to @p32, and last is @p33, the key of the UPDATE.
            For i As Integer = 0 To columns.Length - 2
                params.Add("@p" & i)
                assignments.Add(columns(i) & " = @p" & i)
            Next
            Dim last As String = "@p" & (columns.Length - 1)
            Dim sql As String = "UPDATE PORTALSETTINGS SET " & String.Join(", ", assignments) & " WHERE MH_CODE = " & last
            ' Any Mode other than S takes the UPDATE. The INSERT lists every column, with last
            ' appended after params so that MH_CODE gets its value.
            If dto.Mode = "S" Then sql = "INSERT INTO PORTALSETTINGS (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", params) & ", " & last & ")"

            Using con As DbConnection = Connect(), tran As DbTransaction = con.BeginTransaction()
                ' An UPDATE finds no row when nothing is stored yet, which gives 0. Returning here
                ' skips Commit, so the transaction is disposed uncommitted.
                If Execute(con, sql, values) = 0 Then Return False
                ' Advance booking days and location belong to the hospital's MULTIHOSPITAL row, so
                ' they go out in a separate statement.
                Execute(con, "UPDATE MULTIHOSPITAL SET MHN_MAXFUTUREAPPOINTDAYS = @p0, MHC_LOCATIONS = @p1 WHERE MH_CODE = @p2", dto.AdvbookDays, dto.Location, dto.MultiHospitalCode)
                If dto.EnableFileAttachments = "Y" Then
                    ' Permitted folders are rewritten, not merged. The whole table is emptied,
                    ' then one row is added per ListOfAttachments entry, each with the user who
                    ' permitted it.
                    Execute(con, "DELETE FROM PORTALATTACHMENT")
                    For Each attachment As PortalAttachmentsDTO In dto.ListOfAttachments
                        Execute(con, "INSERT INTO PORTALATTACHMENT (PHY_SLNO, US_CODE) VALUES (@p0, @p1)", attachment.FileNumber, attachment.UserCode)
                    Next
                End If
                ' Commit is reached only after every statement has run.
                tran.Commit()
                Return True
            End Using
        End Function
    End Class

End Namespace
