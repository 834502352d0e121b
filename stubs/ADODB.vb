' Stand-in for ADODB (ActiveX Data Objects): Connection, Recordset, Fields, Field, Command, Parameters,
' Parameter and the enums that the library names, handed on to Npgsql (PostgreSQL). The connection
' string is Npgsql's (Host=...;Database=...;Username=...;Password=...).
' A recordset reads all its rows into memory when it opens and then lets the reader go, so several
' recordsets can stay alive on one connection while other queries run on it (Npgsql allows only one
' open reader per connection). Failures are raised as exceptions, which a caller's On Error turns
' into Err.Number / Err.Description.
Option Strict Off
Option Explicit On

Imports Npgsql

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenForwardOnly = 0
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
    End Enum

    Public Enum CommandTypeEnum
        adCmdText = 1
    End Enum

    Public Enum DataTypeEnum
        adVarChar = 200
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection

        Friend mvarCn As NpgsqlConnection

        Public Sub Open(ByVal ConnectionString As String)
            mvarCn = New NpgsqlConnection(ConnectionString)
            mvarCn.Open()
        End Sub

        Public Sub Close()
            mvarCn.Dispose()
            mvarCn = Nothing
        End Sub

        ''' <summary>
        ''' Runs the SQL (one statement or a script) and returns a recordset with all the rows of its
        ''' first result; a statement without result columns gives one without rows. RecordsAffected
        ''' and Options are accepted for the callers' sake and not used.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByVal RecordsAffected As Object = Nothing,
                                Optional ByVal Options As Integer = -1) As Recordset
            Dim oRs As New Recordset
            oRs.sCarrega(New NpgsqlCommand(CommandText, mvarCn), 0)
            Execute = oRs
        End Function

    End Class

    ''' <summary>
    ''' A forward-only, read-only set of rows, all read into memory when it opens.
    ''' </summary>
    Public Class Recordset

        Private mvarColunas As Dictionary(Of String, Integer)
        Private mvarLinhas As List(Of Object())
        Private mvarPosicao As Integer

        ''' <summary>
        ''' The most rows that Open reads; 0 reads them all.
        ''' </summary>
        Public Property MaxRecords() As Integer

        ''' <summary>
        ''' Runs Source on ActiveConnection. The cursor and lock types and Options are accepted for the
        ''' callers' sake: the rows are always a read-only copy of the result of the SQL text.
        ''' </summary>
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum,
                        ByVal LockType As LockTypeEnum, ByVal Options As CommandTypeEnum)
            sCarrega(New NpgsqlCommand(Source, ActiveConnection.mvarCn), MaxRecords)
        End Sub

        ''' <summary>
        ''' Runs pCmd and copies the names of its columns and at most pMaxRegistros rows (all with 0).
        ''' With a repeated column name (SELECT * over a join) the first column wins.
        ''' </summary>
        Friend Sub sCarrega(ByVal pCmd As NpgsqlCommand, ByVal pMaxRegistros As Integer)
            Dim vLinha() As Object

            mvarColunas = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            mvarLinhas = New List(Of Object())
            mvarPosicao = 0
            Using pCmd
                Using oLeitor As NpgsqlDataReader = pCmd.ExecuteReader()
                    For i As Integer = 0 To oLeitor.FieldCount - 1
                        If Not mvarColunas.ContainsKey(oLeitor.GetName(i)) Then mvarColunas.Add(oLeitor.GetName(i), i)
                    Next
                    Do While (pMaxRegistros = 0 OrElse mvarLinhas.Count < pMaxRegistros) AndAlso oLeitor.Read()
                        ReDim vLinha(oLeitor.FieldCount - 1)
                        oLeitor.GetValues(vLinha)
                        mvarLinhas.Add(vLinha)
                    Loop
                End Using
            End Using
        End Sub

        Public ReadOnly Property EOF() As Boolean
            Get
                EOF = mvarPosicao >= mvarLinhas.Count
            End Get
        End Property

        Public Sub MoveNext()
            mvarPosicao = mvarPosicao + 1
        End Sub

        Public Sub Close()
            mvarColunas = Nothing
            mvarLinhas = Nothing
        End Sub

        Public ReadOnly Property Fields() As Fields
            Get
                Fields = New Fields(Me)
            End Get
        End Property

        ''' <summary>
        ''' The column named Index, whatever its case, in the current row (DBNull.Value for SQL NULL).
        ''' rs("name") is rs.Fields("name").
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As String) As Field
            Get
                Dim iColuna As Integer
                If Not mvarColunas.TryGetValue(Index, iColuna) Then
                    Err.Raise(3265, "ADODB.Recordset", "Campo " & Index & " não encontrado no resultado.")
                End If
                Item = New Field(mvarLinhas(mvarPosicao)(iColuna))
            End Get
        End Property

    End Class

    Public Class Fields

        Private ReadOnly mvarRs As Recordset

        Friend Sub New(ByVal pRs As Recordset)
            mvarRs = pRs
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As String) As Field
            Get
                Item = mvarRs(Index)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One column of the current row, read when the field is asked for.
    ''' </summary>
    Public Class Field

        Public ReadOnly Property Value() As Object

        Friend Sub New(ByVal pValor As Object)
            Value = pValor
        End Sub

    End Class

    ''' <summary>
    ''' A statement with parameters: CommandText names them as @Name, and each Parameter goes to
    ''' Npgsql under its Name with its value as it is (a String compares with varchar columns).
    ''' </summary>
    Public Class Command

        Public Property ActiveConnection() As Connection
        Public Property CommandText() As String
        Public ReadOnly Property Parameters() As New Parameters

        ''' <summary>
        ''' Type, Direction and Size are accepted for the callers' sake: every parameter is an input.
        ''' </summary>
        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum,
                                        ByVal Size As Integer, ByVal Value As Object) As Parameter
            CreateParameter = New Parameter(Name, Value)
        End Function

        Public Function Execute() As Recordset
            Dim oCmd As New NpgsqlCommand(CommandText, ActiveConnection.mvarCn)
            Dim oRs As New Recordset
            For Each oPar As Parameter In Parameters.mvarLista
                oCmd.Parameters.AddWithValue(oPar.mvarNome, oPar.mvarValor)
            Next
            oRs.sCarrega(oCmd, 0)
            Execute = oRs
        End Function

    End Class

    Public Class Parameters

        Friend ReadOnly mvarLista As New List(Of Parameter)

        Public Sub Append(ByVal [Object] As Parameter)
            mvarLista.Add([Object])
        End Sub

    End Class

    Public Class Parameter

        Friend ReadOnly mvarNome As String
        Friend ReadOnly mvarValor As Object

        Friend Sub New(ByVal pNome As String, ByVal pValor As Object)
            mvarNome = pNome
            mvarValor = pValor
        End Sub

    End Class

End Namespace
