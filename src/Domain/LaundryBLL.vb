Imports System.Configuration
Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' The Laundry module's data access, over the SQLite database named by the "Laundry" connection string.
    ''' </summary>
    Public Class LaundryBLL

        Private Shared Function Connect() As SqliteConnection
            Dim con As New SqliteConnection(ConfigurationManager.ConnectionStrings("Laundry").ConnectionString)
            con.Open()
            Return con
        End Function

        Private Shared Function Query(ByVal sql As String, ByVal ParamArray params() As Object) As DataTable
            Using con As SqliteConnection = Connect(), cmd As New SqliteCommand(sql, con)
                For idx As Integer = 0 To params.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(params(idx), params(idx + 1))
                Next
                Dim dt As New DataTable
                Using da As New SqliteDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Function

        ''' <summary>DateTime.MinValue means no bound; a date bounds as yyyy-MM-dd text.</summary>
        Private Shared Function DateBound(ByVal d As DateTime) As Object
            If d = DateTime.MinValue Then Return DBNull.Value
            Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The hospital's configured number of back days for the laundry lists; 0 when none is set.</summary>
        Public Function GetLaundryQueryBackdays(ByVal HoCode As String) As Integer
            Dim dt As DataTable = Query("SELECT LaundryQueryBackdays FROM Hospital WHERE HoCode = @HoCode", "@HoCode", HoCode)
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)(0))
        End Function

        ''' <summary>
        ''' One row per uniform request whose reference date lies in the range. An empty HRorHOD sends no requester
        ''' filter; otherwise only that type, from a requester whose name contains the given text. docNo 0 means any.
        ''' </summary>
        Public Function GetSearchGridUniformRequestHRHOD(ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal HRorHOD As String, ByVal name As String, ByVal docNo As Integer) As DataTable
            Return Query("SELECT r.DocNo, r.HRHOD, r.RequestedBy AS HRHODname, COUNT(DISTINCT l.UniformType) AS NoUniformTypes," &
                " SUM(l.Quantity) AS TotalUniforms, strftime('%d/%m/%Y', r.ReferenceDate) AS ReferenceDate," &
                " strftime('%d/%m/%Y', r.EntryDate) AS EntryDate" &
                " FROM UniformRequest r JOIN UniformRequestLine l ON l.DocNo = r.DocNo JOIN Employee e ON e.EmpCode = r.RequestedBy" &
                " WHERE (@From IS NULL OR r.ReferenceDate >= @From) AND (@To IS NULL OR r.ReferenceDate <= @To)" &
                " AND (@HRHOD = '' OR (r.HRHOD = @HRHOD AND e.EmpName LIKE '%' || @Name || '%'))" &
                " AND (@DocNo = 0 OR r.DocNo = @DocNo)" &
                " GROUP BY r.DocNo ORDER BY r.DocNo",
                "@From", DateBound(fromDate), "@To", DateBound(toDate), "@HRHOD", HRorHOD, "@Name", name, "@DocNo", docNo)
        End Function

        ''' <summary>
        ''' The lines of one request, by position: doc no, line no, department alias, department name, employee name,
        ''' employee code, uniform type, quantity. Uniform requests are the one kind of document this module lists.
        ''' </summary>
        Public Function GetDtlsSearchResult_withDepAlias(ByVal docNo As String, ByVal kind As String, ByVal fromDate As DateTime, ByVal toDate As DateTime) As DataTable
            Return Query("SELECT l.DocNo, l.LineNo, d.DeptAlias, d.DeptName, e.EmpName, e.EmpCode, l.UniformType, l.Quantity" &
                " FROM UniformRequestLine l JOIN UniformRequest r ON r.DocNo = l.DocNo" &
                " JOIN Employee e ON e.EmpCode = l.EmpCode JOIN Department d ON d.DeptCode = e.DeptCode" &
                " WHERE l.DocNo = @DocNo AND (@From IS NULL OR r.ReferenceDate >= @From) AND (@To IS NULL OR r.ReferenceDate <= @To)" &
                " ORDER BY l.LineNo",
                "@DocNo", docNo, "@From", DateBound(fromDate), "@To", DateBound(toDate))
        End Function

        ''' <summary>The employee's name; empty for an unknown code.</summary>
        Public Function GetEmpNameVIAempCode(ByVal code As String) As String
            Dim dt As DataTable = Query("SELECT EmpName FROM Employee WHERE EmpCode = @EmpCode", "@EmpCode", code)
            If dt.Rows.Count = 0 Then Return ""
            Return Convert.ToString(dt.Rows(0)(0))
        End Function

        ''' <summary>Stores new quantities, by line no, on the lines of one uniform request, all or none.</summary>
        Public Sub SaveUniformRequestQuantities(ByVal docNo As String, ByVal quantities As Dictionary(Of Integer, Integer))
            Using con As SqliteConnection = Connect(), tran As SqliteTransaction = con.BeginTransaction(),
                cmd As New SqliteCommand("UPDATE UniformRequestLine SET Quantity = @Quantity WHERE DocNo = @DocNo AND LineNo = @LineNo", con, tran)
                For Each line As KeyValuePair(Of Integer, Integer) In quantities
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Quantity", line.Value)
                    cmd.Parameters.AddWithValue("@DocNo", docNo)
                    cmd.Parameters.AddWithValue("@LineNo", line.Key)
                    cmd.ExecuteNonQuery()
                Next
                tran.Commit()
            End Using
        End Sub

    End Class

End Namespace
