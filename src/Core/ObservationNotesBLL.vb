Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class ObservationNotesBLL

        ''' <summary>The doctor (DOC_NAME) with that code.</summary>
        Public Function GetDoctorList(doctor As String) As DataTable
            ' A new MasterDAL is created on each call and its table is returned unchanged; nothing
            ' is cached.
            Return New MasterDAL().GetDoctor(doctor)
        End Function

    End Class

End Namespace
