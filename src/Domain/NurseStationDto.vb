Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Nursing parameters of an outlet.</summary>
    Public Class NurseStationDto
        ''' <summary>When set, visits dated on or before the admission's bill verification date can no longer be changed.</summary>
        Public Property BlockBillAfterverify As Boolean
    End Class

End Namespace
