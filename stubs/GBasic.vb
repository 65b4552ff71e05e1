' Stand-in for the host program's GBasic library: not the host's code. It holds only the members
' the plug-in and its example call, written from their callers (shared/host-api.md §1.1).
Imports System.Configuration
Imports System.Globalization
Imports System.IO

Namespace GBasic.GDeclaration
    ''' <summary>
    ''' The plug-in's files spell these levels three ways; every spelling is declared and the
    ''' aliases share one value, so a level set under one name is read under another.
    ''' </summary>
    Public Enum EErrorLevel
        EError = 1
        [Error] = 1
        ERR_ERROR = 1
        EWarning = 2
        Warning = 2
    End Enum

    Public Enum ERoundDoubleMode
        Nearest
        Down
        Up
    End Enum

    ''' <summary>
    ''' ADOSQL is the server database; ADOJET is the host's local file database.
    ''' </summary>
    Public Enum EDBDriverType
        ADOSQL
        ADOJET
    End Enum
End Namespace

Namespace GBasic
    ''' <summary>
    ''' A text value as read from and written to the database.
    ''' </summary>
    Public Class GBString
        Public Value As String = ""

        Public Sub New()
        End Sub

        Public Sub New(value As String)
            Me.Value = value
        End Sub

        ''' <summary>
        ''' The "= 'text'" fragment written after a column name, quotes doubled.
        ''' </summary>
        Public ReadOnly Property VBtoSQLEgal As String
            Get
                Return "='" & Value.Replace("'", "''") & "'"
            End Get
        End Property

        ''' <summary>
        ''' Takes a database value, or a result-set column holding one; NULL gives "".
        ''' </summary>
        Public Sub SQLToVB(value As Object)
            value = GMDBColumn.Unwrap(value)
            Me.Value = If(IsDBNull(value) OrElse value Is Nothing, "", CStr(value))
        End Sub
    End Class

    ''' <summary>
    ''' A number that can hold the null marker, a value no price takes.
    ''' </summary>
    Public Class GBDouble
        Private Const NullMarker As Double = -999999999.0
        Public Value As Double

        Public Sub SetNull()
            Value = NullMarker
        End Sub

        Public ReadOnly Property DoubleIsNull As Boolean
            Get
                Return Value = NullMarker
            End Get
        End Property

        Public ReadOnly Property VBtoSQL As String
            Get
                Return Value.ToString(CultureInfo.InvariantCulture)
            End Get
        End Property

        Public Sub SQLToVB(value As Object)
            value = GMDBColumn.Unwrap(value)
            If IsDBNull(value) OrElse value Is Nothing Then SetNull() Else Me.Value = CDbl(value)
        End Sub
    End Class

    ''' <summary>
    ''' A whole number read from the database.
    ''' </summary>
    Public Class GBInteger
        Public Value As Integer
    End Class

    Public Class GBBoolean
        Public Value As Boolean

        Public Sub New()
        End Sub

        Public Sub New(value As Boolean)
            Me.Value = value
        End Sub
    End Class

    Public Class GBDate
        ''' <summary>
        ''' The host's date format, used by DateFormatString and DateTimeFormatString.
        ''' </summary>
        Public Shared StringFormatOfDate As String = "dd/MM/yyyy"
        Public Value As Date

        Public Sub New()
        End Sub

        Public Sub New(value As Date)
            Me.Value = value
        End Sub

        ''' <summary>
        ''' Sortable text, e.g. 20241201000000.
        ''' </summary>
        Public ReadOnly Property DateFormatStringRevDB As String
            Get
                Return Value.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
            End Get
        End Property

        Public Function DateFormatString() As String
            Return Value.ToString(StringFormatOfDate, CultureInfo.InvariantCulture)
        End Function

        Public ReadOnly Property DateTimeFormatString As String
            Get
                Return Value.ToString(StringFormatOfDate & " HH:mm:ss", CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>
        ''' The SQL date literal; the stand-in database reads the same one for every driver type.
        ''' </summary>
        Public Function DateVBtoSQL(baseType As GDeclaration.EDBDriverType) As String
            Return Value.ToString("\'yyyy-MM-dd HH:mm:ss\'", CultureInfo.InvariantCulture)
        End Function

        Public Sub SQLToVB(value As Object)
            value = GMDBColumn.Unwrap(value)
            Me.Value = If(IsDBNull(value) OrElse value Is Nothing, Date.MinValue, CDate(value))
        End Sub

        Public Function IsDayEgalTo(other As GBDate) As Boolean
            Return Value.Date = other.Value.Date
        End Function

        Public Function IsInfTo(other As GBDate) As Boolean
            Return Value <= other.Value
        End Function

        Public Function IsSupTo(other As GBDate) As Boolean
            Return Value >= other.Value
        End Function

        Public Function FormatString(format As String) As String
            Return Value.ToString(format)
        End Function
    End Class

    Public Class GCodeAndCompany
        Public Property Code As String = ""
        Public Property CompanyCode As String = ""

        Public Sub New()
        End Sub

        Public Sub New(code As String, companyCode As String)
            Me.Code = code
            Me.CompanyCode = companyCode
        End Sub
    End Class

    ''' <summary>
    ''' A keyed, 1-based collection kept in insertion order. Keys ignore case and a key given
    ''' twice throws, as with a Visual Basic Collection.
    ''' </summary>
    Public Class GGenericCollection(Of T)
        Implements IEnumerable(Of T)

        Private ReadOnly _items As New Collection

        Public Sub Add(item As T, Optional key As String = Nothing, Optional before As Object = Nothing, Optional after As Object = Nothing)
            _items.Add(item, key, before, after)
        End Sub

        Public Function FindItem(key As String) As T
            Return If(_items.Contains(key), CType(_items(key), T), Nothing)
        End Function

        Public Function ExistItem(key As String) As Boolean
            Return _items.Contains(key)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return CType(_items(index), T)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As T
            Get
                Return CType(_items(key), T)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _items.Cast(Of T)().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class GCollectionGCodeAndCompany
        Inherits GGenericCollection(Of GCodeAndCompany)

        ''' <summary>
        ''' " AND (company, code) IN (...)" over the items; NOT IN when exclude is set.
        ''' </summary>
        Public Function MakeSQLLimitEgal(codeColumn As String, companyColumn As String, exclude As Boolean) As String
            Dim pairs = Me.Select(Function(c) "(" & New GBString(c.CompanyCode).VBtoSQLEgal.Substring(1) & "," & New GBString(c.Code).VBtoSQLEgal.Substring(1) & ")")
            Return " AND (" & companyColumn & "," & codeColumn & ")" & If(exclude, " NOT", "") & " IN (" & String.Join(",", pairs) & ")"
        End Function
    End Class

    ''' <summary>
    ''' One column of the current row of a result set.
    ''' </summary>
    Public Class GMDBColumn
        Public ReadOnly Value As Object

        Friend Sub New(value As Object)
            Me.Value = value
        End Sub

        Friend Shared Function Unwrap(value As Object) As Object
            Return If(TypeOf value Is GMDBColumn, DirectCast(value, GMDBColumn).Value, value)
        End Function
    End Class

    ''' <summary>
    ''' The rows a query returned, read forward one at a time; columns are found by name
    ''' without regard to case.
    ''' </summary>
    Public Class GMDBResultSet
        Private ReadOnly _table As DataTable
        Private _row As Integer

        Friend Sub New(table As DataTable)
            _table = table
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return _row >= _table.Rows.Count
            End Get
        End Property

        Public Sub MoveNext()
            _row += 1
        End Sub

        Public Sub Close()
            _row = _table.Rows.Count
        End Sub

        Public Function rdoColumns(name As String) As GMDBColumn
            Return New GMDBColumn(_table.Rows(_row)(name))
        End Function
    End Class

    ''' <summary>
    ''' A text file written line by line. Host paths use backslashes; they are turned into this
    ''' platform's paths and missing folders are created.
    ''' </summary>
    Public Class GLogFile
        Private _path As String

        Public Function Init(path As String) As Boolean
            _path = GGBasic.LocalPath(path)
            Directory.CreateDirectory(IO.Path.GetDirectoryName(_path))
            Return True
        End Function

        Public Sub Reset()
            File.WriteAllText(_path, "")
        End Sub

        Public Sub Log(message As String)
            Log(message, False, True)
        End Sub

        ''' <summary>
        ''' withTime puts the current time before the text; newLine ends the line.
        ''' </summary>
        Public Sub Log(message As String, withTime As Boolean, newLine As Boolean)
            If withTime Then message = Now.ToString("HH:mm:ss ") & message
            File.AppendAllText(_path, message & If(newLine, vbCrLf, ""))
        End Sub

        Public Sub Dispose()
            _path = Nothing
        End Sub
    End Class

    Public Class GErrorMessage
        Public Message As String = ""
    End Class

    ''' <summary>
    ''' The host's last error: GB.Error is the one every library fills.
    ''' </summary>
    Public Class GError
        Public message As New GErrorMessage
        Public Level As GDeclaration.EErrorLevel
        Public [Class] As String = ""
        Public Method As String = ""
        Public Info As String = ""
        Public System As String = ""
        Public ErrNumber As Integer
        Public MoreDetails As String = ""

        Public Sub InitWithString(message As String, level As GDeclaration.EErrorLevel, className As String, methodName As String, info As String, system As String, errNumber As Integer, moreDetails As String)
            Me.message.Message = message
            Me.Level = level
            Me.Class = className
            Me.Method = methodName
            Me.Info = info
            Me.System = system
            Me.ErrNumber = errNumber
            Me.MoreDetails = moreDetails
        End Sub
    End Class

    ''' <summary>
    ''' A message table: the host's is an Access file (.mdb); here the XML file of the same name
    ''' holds the same rows, &lt;Message Domain="d" Code="c"&gt;text&lt;/Message&gt;.
    ''' </summary>
    Public Class GMMessage
        Private ReadOnly _texts As New Dictionary(Of String, String)

        Public Function Init(path As String) As Boolean
            Dim xmlPath = GGBasic.LocalPath(IO.Path.ChangeExtension(path, ".xml"))
            If Not File.Exists(xmlPath) Then Return False
            _texts.Clear()
            For Each m In XDocument.Load(xmlPath).Root.Elements("Message")
                _texts(m.@Domain & "|" & m.@Code) = m.Value
            Next
            Return True
        End Function

        ''' <summary>
        ''' "" when the table has no such message.
        ''' </summary>
        Public Function FindMessage(domain As Integer, code As Integer) As String
            Dim text As String = Nothing
            Return If(_texts.TryGetValue(domain & "|" & code, text), text, "")
        End Function
    End Class

    ''' <summary>
    ''' The GBasic library: the host's settings (read from the program's appSettings) and last
    ''' error.
    ''' </summary>
    Public Class GGBasic
        Public Enum EInitMessages
            EMessageFile
        End Enum

        Public [Error] As New GError
        Public G7Path As String = ""
        Public GLocalPath As String = ""
        Public Language As String = ""

        Public Shared Function MessageForInit(message As EInitMessages) As String
            Return "Cannot open the message file of"
        End Function

        Public Function Init(loadSettings As Boolean) As Boolean
            If loadSettings Then
                G7Path = FullPath(Setting("G7Path"))
                GLocalPath = FullPath(Setting("GLocalPath"))
                Language = Setting("Language")
            End If
            Return G7Path <> "" AndAlso GLocalPath <> ""
        End Function

        Public Sub ErrorInitMessage(message As String, className As String, methodName As String, info As String)
            [Error].InitWithString(message, GDeclaration.EErrorLevel.EError, className, methodName, info, "", 0, "")
        End Sub

        Friend Shared Function Setting(name As String) As String
            Return If(ConfigurationManager.AppSettings(name), "")
        End Function

        ''' <summary>
        ''' A folder setting; a relative one is taken from the program's folder.
        ''' </summary>
        Private Shared Function FullPath(folder As String) As String
            Return If(folder = "", "", IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, LocalPath(folder))))
        End Function

        ''' <summary>
        ''' A host path (backslashes) as a path of this platform.
        ''' </summary>
        Friend Shared Function LocalPath(path As String) As String
            Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class GBGlobal
        Private Shared ReadOnly _gb As New GGBasic

        Public ReadOnly Property GB As GGBasic
            Get
                Return _gb
            End Get
        End Property
    End Class

    Public Class GLanguage
        ''' <summary>
        ''' Message domains of the plug-ins' own tables.
        ''' </summary>
        Public Enum EManualMessage
            EMLogMaker = 3
        End Enum
    End Class
End Namespace
