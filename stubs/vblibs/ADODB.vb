' Stands in for ADODB (Microsoft ActiveX Data Objects): a Text-driver connection over a folder of pipe-delimited
' files, answering only the query shape the program sends: SELECT ... FROM file WHERE col = ? [AND LEFT(col,n) = ?] ORDER BY col ASC.
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace ADODB
    Public Enum CursorLocationEnum
        adUseClient = 3
    End Enum
    Public Enum DataTypeEnum
        adVarChar = 200
    End Enum
    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum
    Public Enum CommandTypeEnum
        adCmdText = 1
    End Enum

    Public Class Connection
        ''' <summary>
        ''' CursorLocation is stored, but nothing in this stub reads it; in ADO, adUseClient selects
        ''' the client-side cursor engine.
        ''' </summary>
        Public CursorLocation As CursorLocationEnum
        Friend Folder As String
        Public Sub Open(ByVal connectionString As String)
            Folder = Regex.Match(connectionString, "Dbq=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Replace("\"c, Path.DirectorySeparatorChar)
        End Sub
        ''' <summary>
        ''' Close does nothing here, whereas ADO closes the connection.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Parameter
        Public Value As Object
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)
        Public Sub Append(ByVal p As Parameter)
            Add(p)
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public CommandType As CommandTypeEnum
        Public ReadOnly Parameters As New Parameters
        Public Function CreateParameter(ByVal name As String, ByVal type As DataTypeEnum, ByVal direction As ParameterDirectionEnum, ByVal size As Integer, ByVal value As Object) As Parameter
            ' Only the value is kept. Name, type, direction and size are ignored, whereas ADO
            ' stores each of them on the Parameter.
            Return New Parameter With {.Value = value}
        End Function
        Public Function Execute() As Recordset
            Dim m = Regex.Match(CommandText, "FROM\s+(\S+)\s+WHERE\s+(.+?)(?:\s+ORDER BY\s+(\w+)(?:\s+ASC)?)?\s*$", RegexOptions.IgnoreCase)
            Dim lines = File.ReadAllLines(Path.Combine(ActiveConnection.Folder, m.Groups(1).Value))
            Dim rs As New Recordset With {.Names = lines(0).Split("|"c)}
            Dim conds = Regex.Split(m.Groups(2).Value, "\s+AND\s+", RegexOptions.IgnoreCase)
            For Each l In lines.Skip(1)
                Dim row = l.Split("|"c), ok = l <> ""
                For i = 0 To conds.Length - 1
                    Dim c = Regex.Match(conds(i), "^(?:LEFT\((\w+),\s*(\d+)\)|(\w+))\s*=\s*\?$", RegexOptions.IgnoreCase)
                    Dim v = rs.Cell(row, c.Groups(1).Value & c.Groups(3).Value).ToString()
                    If c.Groups(2).Success Then v = Left(v, CInt(c.Groups(2).Value))
                    ok = ok AndAlso v = CStr(Parameters(i).Value)
                Next
                If ok Then rs.Rows.Add(row)
            Next
            If m.Groups(3).Success Then rs.Rows = rs.Rows.OrderBy(Function(r) rs.Cell(r, m.Groups(3).Value).ToString(), StringComparer.Ordinal).ToList()
            Return rs
        End Function
    End Class

    Public Class Field
        Public Value As Object
    End Class

    Public Class Recordset
        Public ActiveConnection As Connection
        Friend Names As String(), Rows As New List(Of String()), Pos As Integer
        Friend Function Cell(ByVal row As String(), ByVal name As String) As Object
            Dim i = Array.FindIndex(Names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            Return If(i >= 0 AndAlso i < row.Length AndAlso row(i) <> "", row(i), DBNull.Value)
        End Function
        Public ReadOnly Property EOF As Boolean
            Get
                Return Pos >= Rows.Count
            End Get
        End Property
        Public ReadOnly Property BOF As Boolean
            Get
                Return Pos < 0 OrElse Rows.Count = 0
            End Get
        End Property
        Public Sub MoveFirst()
            Pos = 0
        End Sub
        Public Sub Move(ByVal n As Integer)
            Pos += n
        End Sub
        Public Sub MoveNext()
            Pos += 1
        End Sub
        Public Function Fields(ByVal name As String) As Field
            Return New Field With {.Value = Cell(Rows(Pos), name)}
        End Function
    End Class
End Namespace
