''' <summary>
''' Type of database
''' </summary>
Public Enum DBType
	MSSQL = 1
	Access = 2
	Postgres = 3
	SQLite = 4
	Oracle = 5
	''' <summary>
	''' Being 0, Unknow is the value a DBType variable holds until it is assigned.
	''' </summary>
	Unknow = 0
End Enum


Public Interface IConnection
	''' <summary>
	''' Both parameters are optional, and piRecAffected is ByRef so an implementation can pass a
	''' count back to a caller that supplies a variable.
	''' </summary>
	Function Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase

End Interface

''' <summary>
''' Type of field in database
''' </summary>
Public Enum FitsDataType
	Text = 0
	Numeric = 1
	DateTime = 2
	''' <summary>
	''' Unlike DBType, the unknown case here is 3, so an unassigned FitsDataType defaults to Text.
	''' </summary>
	Unknown = 3
End Enum

Public Interface IRecordSetBase
	''' <summary>
	''' The two default Item overloads are chosen by argument type: rs(0) reads by position,
	''' rs("Name") by field name.
	''' </summary>
	Default ReadOnly Property Item(ByVal Index As Integer) As String
	Default ReadOnly Property Item(ByVal FieldName As String) As String
	ReadOnly Property EOF() As Boolean
	Function MoveNext() As Boolean
	Function MovePrevious() As Boolean
	Function MoveLast() As Boolean
	Function MoveFirst() As Boolean
	ReadOnly Property FieldCount() As Integer
	ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType
	ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer
	ReadOnly Property IsNull() As Boolean
	Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean
	''' <summary>
	''' This overload takes an explicit Encoding, while the one above leaves the encoding to the
	''' implementation.
	''' </summary>
	Function WriteToFile(ByVal psFileName As String, ByVal pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean
	Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String

	''' <summary>
	''' Unlike WriteToFile, this takes no quoting or separator options.
	''' </summary>
	Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False) As Boolean
End Interface

''' <summary>
''' Form mode when loading FITS form
''' </summary>
Public Enum FormMode
	''' <summary>
	''' With no explicit values, AddNew is 0 and is the default FormMode.
	''' </summary>
	AddNew
	Update
	Delete
	Browse
	Print
	Init
End Enum
