Imports Datamate.Mediware.CAS.SqlDataLayer

Namespace Datamate.Mediware.CAS.Domain

    Public Class InPatientBLL

        ''' <summary>The admission, its doctor and package, and the patient's current bed.</summary>
        Public Function GetPatientBedInfoById(ByVal sIpNo As String, ByVal sFilter As String) As DataTable
            Return DataAccess.GetData("SELECT i.IPD_ADMITDATE AS Admission_Date, d.DOC_NAME AS Doctor_Name, n.NSC_DESC AS Nursing_Station, b.BDC_NO AS Bed_Number, " &
                "t.RTC_DESC AS Room_Type, a.RMC_OCCUPBY AS Occupy_By, a.RMD_OCCUPDATE AS Occupy_DATE, k.PKC_DESC, k.PK_CODE " &
                "FROM IP_ADMISSION i LEFT JOIN DOCTOR d ON d.DO_CODE = i.DO_CODE LEFT JOIN PACKAGE k ON k.PK_CODE = i.PK_CODE " &
                "LEFT JOIN ROOM_ALLOCATION a ON a.RM_SLNO = (SELECT MAX(RM_SLNO) FROM ROOM_ALLOCATION WHERE IP_NO = i.IP_NO AND RMC_OCCUPBY = 'P' AND RMD_RELESEDATE IS NULL) " &
                "LEFT JOIN BED b ON b.BD_CODE = a.BD_CODE LEFT JOIN ROOM r ON r.RM_CODE = b.RM_CODE LEFT JOIN NURSING_STATION n ON n.NS_CODE = r.NS_CODE " &
                "LEFT JOIN ROOM_TYPE t ON t.RT_CODE = a.RT_CODE WHERE i.IP_NO = @IpNo", "@IpNo", sIpNo)
        End Function

        ''' <summary>A row per bed that the admission holds now, patient and bystander.</summary>
        Public Function GetBedDetailsOfPatientByIpNo(ByVal sIpNo As String) As DataTable
            Return DataAccess.GetData("SELECT ROW_NUMBER() OVER (ORDER BY a.RM_SLNO) AS SL_N0, r.RMC_DESC, b.BDC_NO AS BED_NO, a.BD_CODE, a.RMC_OCCUPBY, a.RMD_OCCUPDATE, " &
                "t.RTC_DESC AS Room_Type, n.NSC_DESC AS Nur_Station, b.BDC_SHAREDBED, a.RM_SLNO, a.RT_CODE " &
                "FROM ROOM_ALLOCATION a JOIN BED b ON b.BD_CODE = a.BD_CODE JOIN ROOM r ON r.RM_CODE = b.RM_CODE " &
                "JOIN NURSING_STATION n ON n.NS_CODE = r.NS_CODE JOIN ROOM_TYPE t ON t.RT_CODE = a.RT_CODE " &
                "WHERE a.IP_NO = @IpNo AND a.RMD_RELESEDATE IS NULL ORDER BY a.RM_SLNO", "@IpNo", sIpNo)
        End Function

        ''' <summary>"LA" before the admission, "LL" before the last occupy date of the held beds, "LG" before now less the grace period, "ER" for no such admission, else "".</summary>
        Public Function CheckOccupDate(ByVal dShiftDate As DateTime, ByVal sIpNo As String) As String
            Dim dt As DataTable = DataAccess.GetData("SELECT i.IPD_ADMITDATE, p.IPN_GRACEHOURS FROM IP_ADMISSION i JOIN IP_PARAM p ON p.MH_CODE = i.MH_CODE WHERE i.IP_NO = @IpNo", "@IpNo", sIpNo)
            If dt.Rows.Count = 0 Then Return "ER"
            If dShiftDate < CDate(dt.Rows(0)("IPD_ADMITDATE")) Then Return "LA"
            For Each dr As DataRow In GetBedDetailsOfPatientByIpNo(sIpNo).Rows
                If dShiftDate < CDate(dr("RMD_OCCUPDATE")) Then Return "LL"
            Next
            If dShiftDate < DateTime.Now.AddHours(-CInt(dt.Rows(0)("IPN_GRACEHOURS"))) Then Return "LG"
            Return ""
        End Function

        Public Function GetCurrentDate() As DataTable
            Dim dt As New DataTable()
            dt.Columns.Add("CurrentDate", GetType(String))
            dt.Rows.Add(DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture))
            Return dt
        End Function

        ''' <summary>How many held allocations match: 1 while the patient is in that bed, 0 once moved out.</summary>
        Public Function GetCrntBedStatus(ByVal sIpNo As String, ByVal sBdCode As String, ByVal sOccupBy As String, ByVal sSlNo As String) As Integer
            Return DataAccess.GetData("SELECT RM_SLNO FROM ROOM_ALLOCATION WHERE IP_NO = @IpNo AND BD_CODE = @BdCode AND RMC_OCCUPBY = @OccupBy AND RM_SLNO = @SlNo AND RMD_RELESEDATE IS NULL",
                "@IpNo", sIpNo, "@BdCode", sBdCode, "@OccupBy", sOccupBy, "@SlNo", sSlNo).Rows.Count
        End Function

        ''' <summary>Releases allocation Slno and opens a new one in BedNo, both at OccupyDate, in one transaction.</summary>
        Public Function SaveBedShift(ByVal oDto As BedAllocationDto) As String
            Using oConn = DataAccess.OpenConnection()
                Using oTran = oConn.BeginTransaction()
                    Try
                        If DataAccess.GetData(oConn, oTran, "SELECT 1 FROM IP_ADMISSION WHERE IP_NO = @IpNo AND IPC_STATUS = 'D'", "@IpNo", oDto.IpNo).Rows.Count > 0 Then
                            Return "Patient Already Discharged"
                        End If
                        Dim dtOld As DataTable = DataAccess.GetData(oConn, oTran, "SELECT BD_CODE FROM ROOM_ALLOCATION WHERE RM_SLNO = @SlNo AND IP_NO = @IpNo AND RMD_RELESEDATE IS NULL", "@SlNo", oDto.Slno, "@IpNo", oDto.IpNo)
                        If dtOld.Rows.Count = 0 Then Return "Bed already released"
                        DataAccess.Execute(oConn, oTran, "UPDATE ROOM_ALLOCATION SET RMD_RELESEDATE = @Date, RMC_UPDMODULE = @UpdModule, RMC_USER = @User WHERE RM_SLNO = @SlNo",
                            "@Date", oDto.OccupyDate, "@UpdModule", oDto.UPDMODULE, "@User", oDto.UserCode, "@SlNo", oDto.Slno)
                        DataAccess.Execute(oConn, oTran, "UPDATE BED SET BDC_STATUS = 'V' WHERE BD_CODE = @BdCode AND NOT EXISTS (SELECT 1 FROM ROOM_ALLOCATION WHERE BD_CODE = @BdCode AND RMD_RELESEDATE IS NULL)",
                            "@BdCode", dtOld.Rows(0)("BD_CODE"))
                        DataAccess.Execute(oConn, oTran, "INSERT INTO ROOM_ALLOCATION (IP_NO, BD_CODE, RT_CODE, RC_CODE, RMC_NURSTATION, RMC_OCCUPBY, RMD_OCCUPDATE, PK_CODE, RMC_RENTTYPE, RMC_FULLRENT_FIRSTOCCUPPT, " &
                            "RMC_SHAREDTOSTATUS, RMC_SHAREDFROMSTATUS, RMC_SHAREDFROMBED, PDC_SLNO, RMC_PAGEFROM, RMC_INSMODULE, RMC_UPDMODULE, RMC_USER, MH_CODE) VALUES " &
                            "(@IpNo, @BdCode, @RtCode, @RcCode, @NurStation, @OccupBy, @Date, @PkCode, @RentType, @FullRent, @SharedTo, @SharedFrom, @SharedFromBed, @PdcSlno, @PageFrom, @InsModule, @UpdModule, @User, @HoCode)",
                            "@IpNo", oDto.IpNo, "@BdCode", oDto.BedNo, "@RtCode", oDto.RoomType, "@RcCode", oDto.RoomCategory, "@NurStation", oDto.NursingStation, "@OccupBy", oDto.AllocationType,
                            "@Date", oDto.OccupyDate, "@PkCode", oDto.pkCode, "@RentType", oDto.selectedSZ, "@FullRent", oDto.IPC_FULLRENT_FIRSTOCCUPPT, "@SharedTo", oDto.sharedtobedstatus,
                            "@SharedFrom", oDto.sharedfrombedstatus, "@SharedFromBed", oDto.SharedfromBedNo, "@PdcSlno", oDto.Pdc_slno, "@PageFrom", oDto.pagefrom,
                            "@InsModule", oDto.INSMODULE, "@UpdModule", oDto.UPDMODULE, "@User", oDto.UserCode, "@HoCode", oDto.MultiHospitalCode)
                        DataAccess.Execute(oConn, oTran, "UPDATE BED SET BDC_STATUS = 'O' WHERE BD_CODE = @BdCode", "@BdCode", oDto.BedNo)
                        oTran.Commit()
                        Return "True"
                    Catch ex As Exception
                        oTran.Rollback()
                        Return ex.Message
                    End Try
                End Using
            End Using
        End Function

        ''' <summary>Every allocation of the admission, oldest first.</summary>
        Public Function GetPatientRommRentDetails(ByVal sIpNo As String, ByVal sHoCode As String) As DataTable
            Return DataAccess.GetData("SELECT b.BDC_NO, t.RTC_DESC AS rtc_desc, a.RMD_OCCUPDATE, a.RMD_RELESEDATE, CASE a.RMC_OCCUPBY WHEN 'B' THEN 'By Stander' ELSE 'Patient' END AS PATIENTTYPE " &
                "FROM ROOM_ALLOCATION a JOIN BED b ON b.BD_CODE = a.BD_CODE JOIN ROOM_TYPE t ON t.RT_CODE = a.RT_CODE " &
                "WHERE a.IP_NO = @IpNo AND a.MH_CODE = @HoCode ORDER BY a.RMD_OCCUPDATE, a.RM_SLNO", "@IpNo", sIpNo, "@HoCode", sHoCode)
        End Function
    End Class

    Public Class BedShiftListBLL

        ''' <summary>The beds of the hospital that can take a patient, vacant and shared ones; without all only those of one nursing station.</summary>
        Public Function GetBedList(ByVal sHoCode As String, ByVal sNsCode As String, ByVal bAll As Boolean) As DataTable
            Return DataAccess.GetData("SELECT b.BD_CODE, b.BDC_NO, r.RT_CODE, t.RTC_DESC, r.RC_CODE, r.NS_CODE, n.NSC_DESC, t.RTC_ICU, b.BDC_SHAREDBED, " &
                "CASE WHEN EXISTS (SELECT 1 FROM ROOM_ALLOCATION a WHERE a.BD_CODE = b.BD_CODE AND a.RMD_RELESEDATE IS NULL) THEN 'Y' ELSE 'N' END AS OCCUPIED " &
                "FROM BED b JOIN ROOM r ON r.RM_CODE = b.RM_CODE JOIN ROOM_TYPE t ON t.RT_CODE = r.RT_CODE JOIN NURSING_STATION n ON n.NS_CODE = r.NS_CODE " &
                "WHERE b.MH_CODE = @HoCode AND (b.BDC_STATUS = 'V' OR b.BDC_SHAREDBED = 'Y') AND (@All = 1 OR r.NS_CODE = @NsCode) ORDER BY n.NSC_DESC, b.BDC_NO",
                "@HoCode", sHoCode, "@All", If(bAll, 1, 0), "@NsCode", sNsCode)
        End Function

        ''' <summary>Above 0 while the bed's room type is in the package and its days are not used up, -1 once used up, 0 when not in the package.</summary>
        Public Function GetPackageBedAvail(ByVal sPkCode As String, ByVal sBdCode As String, ByVal sIpNo As String) As Integer
            Dim dt As DataTable = DataAccess.GetData("SELECT p.RT_CODE, p.PKN_DAYS FROM PACKAGE_ROOM p JOIN ROOM r ON r.RT_CODE = p.RT_CODE JOIN BED b ON b.RM_CODE = r.RM_CODE " &
                "WHERE p.PK_CODE = @PkCode AND b.BD_CODE = @BdCode", "@PkCode", sPkCode, "@BdCode", sBdCode)
            If dt.Rows.Count = 0 Then Return 0
            Dim dSpent As Double = 0
            For Each dr As DataRow In DataAccess.GetData("SELECT RMD_OCCUPDATE, RMD_RELESEDATE FROM ROOM_ALLOCATION WHERE IP_NO = @IpNo AND RT_CODE = @RtCode AND RMC_OCCUPBY = 'P'",
                    "@IpNo", sIpNo, "@RtCode", dt.Rows(0)("RT_CODE")).Rows
                dSpent += (If(IsDBNull(dr("RMD_RELESEDATE")), DateTime.Now, CDate(dr("RMD_RELESEDATE"))) - CDate(dr("RMD_OCCUPDATE"))).TotalDays
            Next
            If dSpent < CInt(dt.Rows(0)("PKN_DAYS")) Then Return CInt(Math.Ceiling(CInt(dt.Rows(0)("PKN_DAYS")) - dSpent))
            Return -1
        End Function
    End Class
End Namespace
