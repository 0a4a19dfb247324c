Imports Datamate.Mediware.CAS.SqlDataLayer

Namespace Datamate.Mediware.CAS.Domain

    Public Class PatientBLL

        ''' <summary>The patient's name, gender and age (years, months, days) from the date of birth.</summary>
        Public Function GetPatientById(ByVal sPtNo As String, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String) As DataTable
            Dim dt As DataTable = DataAccess.GetData("SELECT PTC_PTNAME, PTC_GENDER AS Gender, PTD_DOB FROM PATIENT WHERE PT_NO = @PtNo", "@PtNo", sPtNo)
            dt.Columns.Add("PTN_YEARAGE", GetType(Integer))
            dt.Columns.Add("PTN_MONTHAGE", GetType(Integer))
            dt.Columns.Add("PTN_DAYAGE", GetType(Integer))
            For Each dr As DataRow In dt.Rows
                Dim dBirth As DateTime = CDate(dr("PTD_DOB"))
                Dim iMonths As Integer = (Today.Year - dBirth.Year) * 12 + Today.Month - dBirth.Month
                If Today.Day < dBirth.Day Then iMonths -= 1
                dr("PTN_YEARAGE") = iMonths \ 12
                dr("PTN_MONTHAGE") = iMonths Mod 12
                dr("PTN_DAYAGE") = (Today - dBirth.AddMonths(iMonths)).Days
            Next
            Return dt
        End Function
    End Class

    Public Class IPAdmissionBLL

        Public Function GetIPParamVariable(ByVal sHoCode As String) As DataTable
            Return DataAccess.GetData("SELECT IPC_FULLRENT_FIRSTOCCUPPT, IPN_GRACEHOURS FROM IP_PARAM WHERE MH_CODE = @HoCode", "@HoCode", sHoCode)
        End Function

        ''' <summary>The patients who hold the bed now.</summary>
        Public Function GetOccupiedBedDetails(ByVal sBdCode As String, ByVal sHoCode As String) As DataTable
            Return DataAccess.GetData("SELECT p.PTC_PTNAME FROM ROOM_ALLOCATION a JOIN IP_ADMISSION i ON i.IP_NO = a.IP_NO JOIN PATIENT p ON p.PT_NO = i.PT_NO " &
                "WHERE a.BD_CODE = @BdCode AND a.MH_CODE = @HoCode AND a.RMD_RELESEDATE IS NULL ORDER BY a.RMD_OCCUPDATE", "@BdCode", sBdCode, "@HoCode", sHoCode)
        End Function
    End Class

    Public Class IPDischargeBLL

        ''' <summary>"" while the patient is admitted; the discharge status once discharged.</summary>
        Public Function CheckDischarge(ByVal sIpNo As String) As String
            Dim dt As DataTable = DataAccess.GetData("SELECT IPC_STATUS FROM IP_ADMISSION WHERE IP_NO = @IpNo", "@IpNo", sIpNo)
            If dt.Rows.Count > 0 AndAlso dt.Rows(0)("IPC_STATUS").ToString() = "D" Then Return "D"
            Return ""
        End Function
    End Class

    Public Class MenuBLL

        ''' <summary>The user's menus in a module.</summary>
        Public Function GetUserMenuData(ByVal sHoCode As String, ByVal sUserCode As String, ByVal sUserName As String, ByVal sModule As String, ByVal sType As String, ByVal sFilter As String) As DataTable
            Return DataAccess.GetData("SELECT CMENU_UNIQUEID, URC_ADD FROM USER_MENU WHERE MH_CODE = @HoCode AND USR_CODE = @User AND CMENUC_MODULE = @Module", "@HoCode", sHoCode, "@User", sUserCode, "@Module", sModule)
        End Function
    End Class

    Public Class HouseKeepingBLL

        ''' <summary>Stores a cleaning request for a bed; True when stored. sRemarks comes with each quote doubled, as for a SQL literal, and is stored as typed.</summary>
        Public Function updateCompleteClRequest(ByVal oDto As CleaningRequestDto) As Boolean
            Using oConn = DataAccess.OpenConnection()
                Return DataAccess.Execute(oConn, Nothing, "INSERT INTO CLEANING_REQUEST (BD_CODE, CRD_DATE, CRC_STATUS, CRC_REMARKS, CRC_EMPID, CRC_LOCATION, CRC_REQFROM, DO_CODE, IP_NO, MH_CODE) " &
                    "SELECT BD_CODE, @Date, @Status, @Remarks, @EmpId, @Location, @ReqFrom, @DoCode, @IpNo, @HoCode FROM BED WHERE BD_CODE = @BdCode",
                    "@Date", oDto.dtCleanedDate, "@Status", oDto.cStatus, "@Remarks", oDto.sRemarks.Replace("''", "'"), "@EmpId", oDto.sEmpId, "@Location", oDto.sCleanedLocation,
                    "@ReqFrom", oDto.ReqFrom, "@DoCode", oDto.DoCode, "@IpNo", oDto.ipno, "@HoCode", oDto.MH_CODE, "@BdCode", oDto.sbedcode) = 1
            End Using
        End Function
    End Class
End Namespace
