Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The tests' database: the schema and seed of src/Database loaded afresh, and SQL to set a case up.</summary>
Public Module TestDb
    Public Const ConnectionString As String = "Host=127.0.0.1;Port=5432;Database=cas;Username=cas;Password=cas"

    Public Sub Reset()
        ' Set first, because Exec opens its connection through SqlHelper with this string.
        SqlHelper.ConnectionString = ConnectionString
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Climbs parent folders from the test binaries' folder until one holds src/Database,
        ' wherever the build output lands.
        Do Until Directory.Exists(Path.Combine(dir.FullName, "src", "Database"))
            dir = dir.Parent
        Loop
        Dim db As String = Path.Combine(dir.FullName, "src", "Database")
        ' CASCADE drops every table with its rows; schema.sql then runs before seed.sql, all in
        ' one command.
        Exec("DROP SCHEMA public CASCADE; CREATE SCHEMA public; " & File.ReadAllText(Path.Combine(db, "schema.sql")) & File.ReadAllText(Path.Combine(db, "seed.sql")))
    End Sub

    Public Sub Exec(sql As String, ParamArray values() As Object)
        ' Each call opens and disposes its own connection and passes values to SqlHelper.Command
        ' with the SQL.
        Using con = SqlHelper.Open(), cmd = SqlHelper.Command(con, sql, values)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A visit of the seeded in-patients as the page builds it for a save.</summary>
    Public Function Visit(ipNo As String, doctor As String, visitCode As String, rate As Double, Optional discount As Double = 0, Optional daysAgo As Integer = 0) As InPatientVisitDto
        ' IP0001 gets P1001 and bed B201A, any other number P1002 and B201B; only V01 is a
        ' consult; discount 50 on rate 500 gives percent 10.
        Return New InPatientVisitDto With {.InPatientNo = ipNo, .PatientCode = If(ipNo = "IP0001", "P1001", "P1002"), .OutletCode = "OT01", .UserCode = "U01", .MultiHospitalCode = "H01",
            .BedCode = If(ipNo = "IP0001", "B201A", "B201B"), .DoctorCode = doctor, .VisitCode = visitCode, .VisitConsult = If(visitCode = "V01", "Y", "N"), .VisitRate = rate,
            .VSN_HOSRATE = rate, .DiscountAmount = discount, .DiscountPerecnt = discount * 100 / rate, .VisitDate = Date.Now.AddDays(-daysAgo), .VisitEntryStatus = "Insert"}
    End Function
End Module
