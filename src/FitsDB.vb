Imports System.IO
Imports Npgsql

''' <summary>
''' The PostgreSQL connection behind goFC. Each call opens a pooled connection, reads all the rows
''' into a FitsRS and closes it again.
''' </summary>
Public Class FitsConnection
    Implements IConnection

    ''' <summary>
    ''' Holds the connection string, so that each Query call can open its own connection from it.
    ''' </summary>
    Private ReadOnly msConnStr As String

    Public Sub New(ByVal psConnStr As String)
        msConnStr = psConnStr
    End Sub

    Public Function Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase Implements IConnection.Execute
        Dim rs As FitsRS = Query(psSQL)
        ' Comes from FitsRS: the number of rows read when the statement returns columns, and
        ' otherwise the count the reader reports.
        piRecAffected = rs.RecAffected
        Return rs
    End Function

    ''' <summary>Runs psSQL with pvValues as its parameters @p0, @p1, ...</summary>
    Public Function Query(ByVal psSQL As String, ByVal ParamArray pvValues() As Object) As FitsRS
        Using cn As New NpgsqlConnection(msConnStr)
            cn.Open()
            Using cmd As New NpgsqlCommand(psSQL, cn)
                ' The i-th value is bound to @p{i}. Query(sql, "KPTYPE", "K1") gives @p0 = KPTYPE
                ' and @p1 = K1, and the values go in as parameters rather than as SQL text.
                For i As Integer = 0 To pvValues.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, pvValues(i))
                Next
                Using dr As NpgsqlDataReader = cmd.ExecuteReader()
                    ' FitsRS reads every row in its constructor before the Using blocks dispose
                    ' the reader, the command and the connection. The returned set therefore needs
                    ' no open connection.
                    Return New FitsRS(dr)
                End Using
            End Using
        End Using
    End Function
End Class

''' <summary>
''' The rows of one query, read at once. Item gives text: NULL gives "", and a name is looked up
''' without regard to case.
''' </summary>
Public Class FitsRS
    Implements IRecordSetBase

    ''' <summary>
    ''' mNames and mTypes run parallel, one entry per field in the query's order. Each entry of
    ''' mRows is an array in that same order.
    ''' </summary>
    Private ReadOnly mNames As New List(Of String)
    Private ReadOnly mTypes As New List(Of Type)
    Private ReadOnly mRows As New List(Of Object())
    ''' <summary>
    ''' Index of the current row. It starts at 0 and equals mRows.Count at EOF, so a new set stands
    ''' on its first row.
    ''' </summary>
    Private mPos As Integer
    Friend ReadOnly RecAffected As Integer

    Public Sub New(ByVal dr As Common.DbDataReader)
        For i As Integer = 0 To dr.FieldCount - 1
            mNames.Add(dr.GetName(i))
            mTypes.Add(dr.GetFieldType(i))
        Next
        Do While dr.Read()
            ' A VB upper bound of FieldCount - 1 gives FieldCount slots, and GetValues fills them,
            ' putting DBNull where a field is NULL.
            Dim row(dr.FieldCount - 1) As Object
            dr.GetValues(row)
            mRows.Add(row)
        Loop
        ' A set with columns counts the rows read. A statement with no columns, such as an update
        ' that changes 3 rows, takes the reader's RecordsAffected of 3.
        RecAffected = If(mNames.Count > 0, mRows.Count, dr.RecordsAffected)
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As String Implements IRecordSetBase.Item
        Get
            ' Numbers and dates are turned into text by Convert.ToString in the current culture.
            ' At EOF the list index throws, and an index outside the fields throws from the array.
            Return Convert.ToString(mRows(mPos)(Index))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal FieldName As String) As String Implements IRecordSetBase.Item
        Get
            ' An unknown name gives -1, so the array lookup in Item(Integer) throws. It does not
            ' give "".
            Return Item(IndexOf(FieldName))
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean Implements IRecordSetBase.EOF
        Get
            Return mPos >= mRows.Count
        End Get
    End Property

    Public Function MoveNext() As Boolean Implements IRecordSetBase.MoveNext
        ' The position stops at mRows.Count, so further calls stay at EOF. With 2 rows from row 0,
        ' the first call returns True and the second returns False.
        If mPos < mRows.Count Then mPos += 1
        Return Not EOF
    End Function

    Public Function MovePrevious() As Boolean Implements IRecordSetBase.MovePrevious
        ' Called from EOF, this steps back onto the last row and returns True. On an empty set it
        ' stays at 0 and returns False.
        If mPos = 0 Then Return False
        mPos -= 1
        Return True
    End Function

    Public Function MoveLast() As Boolean Implements IRecordSetBase.MoveLast
        ' The Max keeps an empty set at 0, so EOF holds there and the call returns False.
        mPos = Math.Max(mRows.Count - 1, 0)
        Return Not EOF
    End Function

    Public Function MoveFirst() As Boolean Implements IRecordSetBase.MoveFirst
        mPos = 0
        Return Not EOF
    End Function

    Public ReadOnly Property FieldCount As Integer Implements IRecordSetBase.FieldCount
        Get
            Return mNames.Count
        End Get
    End Property

    Public ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType Implements IRecordSetBase.DataType
        Get
            ' Any other field type, such as Boolean, Guid or a byte array, falls to Unknown.
            Select Case Type.GetTypeCode(mTypes(Index))
                Case TypeCode.String, TypeCode.Char
                    Return FitsDataType.Text
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.UInt16,
                     TypeCode.UInt32, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return FitsDataType.Numeric
                Case TypeCode.DateTime
                    Return FitsDataType.DateTime
                Case Else
                    Return FitsDataType.Unknown
            End Select
        End Get
    End Property

    Public ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer Implements IRecordSetBase.IndexOf
        Get
            ' The match is ordinal and ignores case, the first of any duplicate names wins, and a
            ' name that is not found gives -1.
            Return mNames.FindIndex(Function(n) String.Equals(n, psFieldName, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property

    Public ReadOnly Property IsNull As Boolean Implements IRecordSetBase.IsNull
        Get
            ' Depends only on whether any row was read, not on the current position.
            Return mRows.Count = 0
        End Get
    End Property

    ''' <summary>The current row's fields joined by psSeparator, each in double quotes when pbQuot.</summary>
    Public Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String Implements IRecordSetBase.WriteToLine
        Dim fields(FieldCount - 1) As String
        For i As Integer = 0 To FieldCount - 1
            ' With quoting, embedded quotes are doubled, so 熱"廚 becomes "熱""廚". Without it the
            ' text goes out as it is.
            fields(i) = If(pbQuot, """" & Item(i).Replace("""", """""") & """", Item(i))
        Next
        Return String.Join(psSeparator, fields)
    End Function

    Public Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
        Return WriteToFile(psFileName, System.Text.Encoding.Default, psTableName, pbAppend, pbQuot, psSeparator)
    End Function

    ''' <summary>Writes every row as a line, led by psTableName when it is not empty; False when the
    ''' file cannot be written.</summary>
    Public Function WriteToFile(ByVal psFileName As String, ByVal pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
        ' The loop below uses mPos itself as its counter, so that WriteToLine reads each row in
        ' turn. The caller's position is saved here and restored in Finally, even when writing
        ' fails.
        Dim iPos As Integer = mPos
        Try
            Using sw As New StreamWriter(psFileName, pbAppend, pEncoding)
                For mPos = 0 To mRows.Count - 1
                    ' The table name is quoted when pbQuot is set but its quotes are not doubled.
                    ' It leads every line, as in codetable<Tab>K1<Tab>熱"廚.
                    If psTableName <> "" Then sw.Write(If(pbQuot, """" & psTableName & """", psTableName) & psSeparator)
                    sw.WriteLine(WriteToLine(pbQuot, psSeparator))
                Next
            End Using
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        Finally
            mPos = iPos
        End Try
    End Function

    Public Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False) As Boolean Implements IRecordSetBase.WriteToCSV
        ' Goes through the overload that uses Encoding.Default, with quoting on and a comma as
        ' separator.
        Return WriteToFile(psFileName, psTableName, pbAppend, True, ",")
    End Function
End Class
