Namespace Datamate.Mediware.CAS.Domain

    ''' <summary>One bed shift: the allocation left and the bed taken.</summary>
    Public Class BedAllocationDto
        Public IpNo As String
        Public PtNo As String
        Public Slno As String
        Public BedNo As String
        Public SharedfromBedNo As String
        Public AllocationType As String
        Public OccupyDate As DateTime
        Public RoomType As String
        Public RoomCategory As String
        Public NursingStation As String
        Public pkCode As String
        Public selectedSZ As String
        Public IPC_FULLRENT_FIRSTOCCUPPT As String
        Public sharedtobedstatus As String
        Public sharedfrombedstatus As String
        Public Pdc_slno As String
        Public pagefrom As String
        Public INSMODULE As String
        Public UPDMODULE As String
        Public UserCode As String
        Public MultiHospitalCode As String
    End Class

    Public Class CleaningRequestDto
        Public sbedcode As String
        Public MH_CODE As String
        Public dtCleanedDate As DateTime
        Public cStatus As String
        Public sRemarks As String
        Public sEmpId As String
        Public sCleanedLocation As String
        Public ReqFrom As String
        Public DoCode As String
        Public ipno As String
    End Class

    Public Class UserRightsDto
        Public Add As Boolean
    End Class

    Public Class RefundRequestBLL
    End Class
End Namespace
