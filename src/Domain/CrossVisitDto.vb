Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>One cross visit as the page hands it to CrossVisitBLL.SaveCrossVisitEntry.</summary>
    Public Class CrossVisitDto
        Public Property Cross_Visit_Date As Date
        Public Property DoCode As String
        Public Property Cross_Visit_Code As String
        Public Property IpNo As String
        Public Property UserCode As String
        Public Property Cross_Visit_Reason As String
        ''' <summary>A new entry.</summary>
        Public Property IsSaved As Boolean
        ''' <summary>Doctor, visit date and reason of entry Cross_Visit_SlNo changed.</summary>
        Public Property IsEdited As Boolean
        ''' <summary>Entry Cross_Visit_SlNo cancelled.</summary>
        Public Property IsRemoved As Boolean
        ''' <summary>The entry's key (ReqNo in the list).</summary>
        Public Property Cross_Visit_SlNo As String
        Public Property Patient_No As String
        Public Property MultiHospitalCode As String
    End Class
End Namespace
