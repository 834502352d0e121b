' Stand-in for ADODB (ActiveX Data Objects): Connection, Recordset, Fields, Field, Command, Parameters,
' Parameter and the enums that the library names, handed on to Npgsql (PostgreSQL).
' A recordset reads all its rows into memory when it opens and then lets the reader go, so several
' recordsets can stay alive on one connection while other queries run on it (Npgsql allows only one
' open reader per connection). Failures are raised as errors (Err.Raise with ADO's numbers, or the
' Npgsql exception itself), so a caller's On Error turns them into Err.Number / Err.Description.
Option Strict Off
Option Explicit On

Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports Npgsql
Imports NpgsqlTypes

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
        adCmdTable = 2
        adCmdStoredProc = 4
        adCmdUnknown = 8
        adCmdFile = 256
        adCmdTableDirect = 512
    End Enum

    Public Enum DataTypeEnum
        adEmpty = 0
        adSmallInt = 2
        adInteger = 3
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDate = 7
        adBSTR = 8
        adBoolean = 11
        adVariant = 12
        adDecimal = 14
        adTinyInt = 16
        adUnsignedTinyInt = 17
        adBigInt = 20
        adChar = 129
        adWChar = 130
        adNumeric = 131
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adVarChar = 200
        adLongVarChar = 201
        adVarWChar = 202
        adLongVarWChar = 203
    End Enum

    Public Enum ParameterDirectionEnum
        adParamUnknown = 0
        adParamInput = 1
        adParamOutput = 2
        adParamInputOutput = 3
        adParamReturnValue = 4
    End Enum

    ''' <summary>
    ''' ADO's error numbers for the cases this stand-in raises itself.
    ''' </summary>
    Friend Module mErrosADO

        Friend Const adErrInvalidArgument As Integer = 3001
        Friend Const adErrNoCurrentRecord As Integer = 3021
        Friend Const adErrItemNotFound As Integer = 3265
        Friend Const adErrObjectClosed As Integer = 3704
        Friend Const adErrObjectOpen As Integer = 3705
        Friend Const adErrInvalidConnection As Integer = 3709

        Friend Sub sLevantaErro(ByVal pNumero As Integer, ByVal pOrigem As String, Optional ByVal pDetalhe As String = "")
            Dim sMsg As String
            Select Case pNumero
                Case adErrInvalidArgument
                    sMsg = "Argumentos de tipo errado, fora da faixa aceitável ou em conflito entre si."
                Case adErrNoCurrentRecord
                    sMsg = "BOF ou EOF é verdadeiro: a operação pede um registro corrente."
                Case adErrItemNotFound
                    sMsg = "O item não foi encontrado na coleção com o nome ou ordinal pedido."
                Case adErrObjectClosed
                    sMsg = "A operação não é permitida com o objeto fechado."
                Case adErrObjectOpen
                    sMsg = "A operação não é permitida com o objeto aberto."
                Case adErrInvalidConnection
                    sMsg = "A conexão não pode ser usada para esta operação: está fechada ou é inválida."
                Case Else
                    sMsg = "Erro de acesso a dados."
            End Select
            If pDetalhe <> "" Then sMsg = sMsg & " (" & pDetalhe & ")"
            Err.Raise(pNumero, pOrigem, sMsg)
        End Sub

        ''' <summary>
        ''' Runs pSql on pCn and returns a recordset holding every row (at most pMaxRegistros when
        ''' above 0). A statement that returns no columns gives a closed recordset, as ADO does.
        ''' </summary>
        Friend Function fExecuta(ByVal pCn As Connection, ByVal pSql As String, ByVal pParametros As Parameters,
                                 ByVal pMaxRegistros As Integer, ByRef pAfetados As Integer,
                                 ByVal pDestino As Recordset) As Recordset
            Dim oCmd As NpgsqlCommand
            Dim oLeitor As NpgsqlDataReader
            Dim oNpgParams As New List(Of KeyValuePair(Of Parameter, NpgsqlParameter))

            If pCn Is Nothing Then sLevantaErro(adErrInvalidConnection, "ADODB")
            If Not pCn.Aberta Then sLevantaErro(adErrInvalidConnection, "ADODB")

            If pDestino Is Nothing Then pDestino = New Recordset

            oCmd = New NpgsqlCommand(pSql, pCn.ConexaoNpgsql)
            Try
                If Not pParametros Is Nothing Then
                    For Each oPar As Parameter In pParametros
                        Dim oNpg As NpgsqlParameter = oPar.fParaNpgsql()
                        oCmd.Parameters.Add(oNpg)
                        oNpgParams.Add(New KeyValuePair(Of Parameter, NpgsqlParameter)(oPar, oNpg))
                    Next
                End If

                oLeitor = oCmd.ExecuteReader()
                Try
                    If oLeitor.FieldCount > 0 Then
                        pDestino.sCarrega(oLeitor, pMaxRegistros)
                    End If
                Finally
                    ' Disposing reads what is left of the results, so RecordsAffected is final.
                    oLeitor.Dispose()
                End Try
                pAfetados = oLeitor.RecordsAffected

                ' Output and return values come back into the ADO parameters.
                For Each oPar As KeyValuePair(Of Parameter, NpgsqlParameter) In oNpgParams
                    If oPar.Value.Direction <> ParameterDirection.Input Then
                        oPar.Key.Value = oPar.Value.Value
                    End If
                Next
            Finally
                oCmd.Dispose()
            End Try

            fExecuta = pDestino
        End Function

    End Module

    ''' <summary>
    ''' A connection to PostgreSQL. The connection string is Npgsql's (Host=...;Database=...;
    ''' Username=...;Password=...); an ADO "Provider" key is dropped, and the OLE DB keys
    ''' "Data Source" and "Initial Catalog" are read as Host and Database.
    ''' </summary>
    Public Class Connection

        Private mvarConnectionString As String = ""
        Private mvarCn As NpgsqlConnection

        Public Property ConnectionString() As String
            Get
                ConnectionString = mvarConnectionString
            End Get
            Set(ByVal Value As String)
                If Aberta Then sLevantaErro(adErrObjectOpen, "ADODB.Connection")
                mvarConnectionString = If(Value, "")
            End Set
        End Property

        Friend ReadOnly Property Aberta() As Boolean
            Get
                Aberta = Not mvarCn Is Nothing
            End Get
        End Property

        Friend ReadOnly Property ConexaoNpgsql() As NpgsqlConnection
            Get
                ConexaoNpgsql = mvarCn
            End Get
        End Property

        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "",
                        Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            Dim oCn As NpgsqlConnection

            If Aberta Then sLevantaErro(adErrObjectOpen, "ADODB.Connection")
            If ConnectionString <> "" Then mvarConnectionString = ConnectionString

            oCn = New NpgsqlConnection(fStringNpgsql(mvarConnectionString, UserID, Password))
            Try
                oCn.Open()
            Catch
                oCn.Dispose()
                Throw
            End Try
            mvarCn = oCn
        End Sub

        Public Sub Close()
            If Not Aberta Then sLevantaErro(adErrObjectClosed, "ADODB.Connection")
            mvarCn.Close()
            mvarCn.Dispose()
            mvarCn = Nothing
        End Sub

        ''' <summary>
        ''' Runs the SQL and returns an open recordset with all its rows (a closed one when the
        ''' statement returns no columns). Options adCmdTable reads the whole table named by
        ''' CommandText; any other value runs it as text.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing,
                                Optional ByVal Options As Integer = -1) As Recordset
            Dim lAfetados As Integer

            If Not Aberta Then sLevantaErro(adErrObjectClosed, "ADODB.Connection")
            Execute = fExecuta(Me, fTextoComando(CommandText, Options), Nothing, 0, lAfetados, Nothing)
            RecordsAffected = lAfetados
        End Function

        ''' <summary>
        ''' Builds the Npgsql connection string from the ADO one.
        ''' </summary>
        Private Shared Function fStringNpgsql(ByVal pAdo As String, ByVal pUsuario As String, ByVal pSenha As String) As String
            Dim oEntrada As New DbConnectionStringBuilder
            Dim oSaida As New DbConnectionStringBuilder

            oEntrada.ConnectionString = pAdo
            For Each sChave As String In oEntrada.Keys
                Select Case LCase(sChave)
                    Case "provider"
                        ' ADO picks its driver with it; here the driver is always Npgsql.
                    Case "data source"
                        oSaida("Host") = oEntrada(sChave)
                    Case "initial catalog"
                        oSaida("Database") = oEntrada(sChave)
                    Case Else
                        oSaida(sChave) = oEntrada(sChave)
                End Select
            Next
            If pUsuario <> "" Then oSaida("Username") = pUsuario
            If pSenha <> "" Then oSaida("Password") = pSenha
            fStringNpgsql = oSaida.ConnectionString
        End Function

        Friend Shared Function fTextoComando(ByVal pTexto As String, ByVal pOpcoes As Integer) As String
            If pOpcoes <> -1 AndAlso ((pOpcoes And CommandTypeEnum.adCmdTable) <> 0 OrElse
                                      (pOpcoes And CommandTypeEnum.adCmdTableDirect) <> 0) Then
                fTextoComando = "SELECT * FROM " & pTexto
            Else
                fTextoComando = pTexto
            End If
        End Function

    End Class

    ''' <summary>
    ''' A forward-only, read-only set of rows, all read into memory when it opens.
    ''' </summary>
    Public Class Recordset

        Private mvarAberto As Boolean
        Private mvarMaxRecords As Integer
        Private mvarLinhas As New List(Of Object())
        Private mvarPosicao As Integer
        Private mvarFields As New Fields(Me)

        ''' <summary>
        ''' The most rows that Open reads; 0 reads them all. Only settable while closed.
        ''' </summary>
        Public Property MaxRecords() As Integer
            Get
                MaxRecords = mvarMaxRecords
            End Get
            Set(ByVal Value As Integer)
                If mvarAberto Then sLevantaErro(adErrObjectOpen, "ADODB.Recordset")
                If Value < 0 Then sLevantaErro(adErrInvalidArgument, "ADODB.Recordset", "MaxRecords")
                mvarMaxRecords = Value
            End Set
        End Property

        ''' <summary>
        ''' Runs Source (SQL text, or a table name with adCmdTable) on ActiveConnection, an open
        ''' Connection or a connection string. Cursor and lock types are accepted and ignored: the
        ''' rows are always a read-only copy.
        ''' </summary>
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing,
                        Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified,
                        Optional ByVal Options As Integer = -1)
            Dim oCn As Connection
            Dim lAfetados As Integer

            If mvarAberto Then sLevantaErro(adErrObjectOpen, "ADODB.Recordset")
            If Source Is Nothing OrElse IsDBNull(Source) OrElse CStr(Source) = "" Then
                sLevantaErro(adErrInvalidArgument, "ADODB.Recordset", "Source")
            End If

            If TypeOf ActiveConnection Is Connection Then
                oCn = DirectCast(ActiveConnection, Connection)
                fExecuta(oCn, Connection.fTextoComando(CStr(Source), Options), Nothing, mvarMaxRecords, lAfetados, Me)
            ElseIf TypeOf ActiveConnection Is String Then
                ' A connection of its own, closed again once the rows are read.
                oCn = New Connection
                oCn.Open(CStr(ActiveConnection))
                Try
                    fExecuta(oCn, Connection.fTextoComando(CStr(Source), Options), Nothing, mvarMaxRecords, lAfetados, Me)
                Finally
                    oCn.Close()
                End Try
            Else
                sLevantaErro(adErrInvalidConnection, "ADODB.Recordset")
            End If
        End Sub

        ''' <summary>
        ''' Copies the reader's rows; called by the connection or the command that ran the query.
        ''' </summary>
        Friend Sub sCarrega(ByVal pLeitor As DbDataReader, ByVal pMaxRegistros As Integer)
            Dim sNomes(pLeitor.FieldCount - 1) As String
            Dim vLinha() As Object

            For i As Integer = 0 To pLeitor.FieldCount - 1
                sNomes(i) = pLeitor.GetName(i)
            Next
            mvarLinhas = New List(Of Object())
            Do While pMaxRegistros <= 0 OrElse mvarLinhas.Count < pMaxRegistros
                If Not pLeitor.Read() Then Exit Do
                ReDim vLinha(pLeitor.FieldCount - 1)
                pLeitor.GetValues(vLinha)
                mvarLinhas.Add(vLinha)
            Loop
            mvarFields.sDefineNomes(sNomes)
            mvarPosicao = 0
            mvarAberto = True
        End Sub

        Public ReadOnly Property EOF() As Boolean
            Get
                If Not mvarAberto Then sLevantaErro(adErrObjectClosed, "ADODB.Recordset")
                EOF = mvarPosicao >= mvarLinhas.Count
            End Get
        End Property

        Public Sub MoveNext()
            If Not mvarAberto Then sLevantaErro(adErrObjectClosed, "ADODB.Recordset")
            If mvarPosicao >= mvarLinhas.Count Then sLevantaErro(adErrNoCurrentRecord, "ADODB.Recordset")
            mvarPosicao = mvarPosicao + 1
        End Sub

        Public Sub Close()
            If Not mvarAberto Then sLevantaErro(adErrObjectClosed, "ADODB.Recordset")
            mvarAberto = False
            mvarLinhas = New List(Of Object())
            mvarPosicao = 0
            mvarFields.sDefineNomes(New String() {})
        End Sub

        Public ReadOnly Property Fields() As Fields
            Get
                Fields = mvarFields
            End Get
        End Property

        ''' <summary>
        ''' rs("name") is rs.Fields("name").
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Item = mvarFields(Index)
            End Get
        End Property

        ''' <summary>
        ''' The value of column pOrdinal in the current row.
        ''' </summary>
        Friend Function fValor(ByVal pOrdinal As Integer) As Object
            If Not mvarAberto Then sLevantaErro(adErrObjectClosed, "ADODB.Recordset")
            If mvarPosicao >= mvarLinhas.Count Then sLevantaErro(adErrNoCurrentRecord, "ADODB.Recordset")
            fValor = mvarLinhas(mvarPosicao)(pOrdinal)
        End Function

    End Class

    ''' <summary>
    ''' The columns of a recordset, found by ordinal or by name whatever its case.
    ''' </summary>
    Public Class Fields
        Implements IEnumerable

        Private ReadOnly mvarRs As Recordset
        Private mvarLista As New List(Of Field)
        Private mvarPorNome As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal pRs As Recordset)
            mvarRs = pRs
        End Sub

        Friend Sub sDefineNomes(ByVal pNomes() As String)
            mvarLista = New List(Of Field)
            mvarPorNome = New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To pNomes.Length - 1
                Dim oCampo As New Field(mvarRs, i, pNomes(i))
                mvarLista.Add(oCampo)
                ' With repeated names (SELECT * over a join) the first column wins.
                If Not mvarPorNome.ContainsKey(pNomes(i)) Then mvarPorNome.Add(pNomes(i), oCampo)
            Next
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Count = mvarLista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim oCampo As Field = Nothing
                If Index Is Nothing OrElse IsDBNull(Index) Then
                    sLevantaErro(adErrItemNotFound, "ADODB.Fields")
                ElseIf TypeOf Index Is String Then
                    If Not mvarPorNome.TryGetValue(CStr(Index), oCampo) Then
                        sLevantaErro(adErrItemNotFound, "ADODB.Fields", CStr(Index))
                    End If
                ElseIf IsNumeric(Index) Then
                    Dim i As Integer = CInt(Index)
                    If i < 0 OrElse i >= mvarLista.Count Then
                        sLevantaErro(adErrItemNotFound, "ADODB.Fields", CStr(Index))
                    End If
                    oCampo = mvarLista(i)
                Else
                    sLevantaErro(adErrItemNotFound, "ADODB.Fields", CStr(Index))
                End If
                Item = oCampo
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            GetEnumerator = mvarLista.GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' One column; Value is read from the recordset's current row (DBNull.Value for SQL NULL).
    ''' </summary>
    Public Class Field

        Private ReadOnly mvarRs As Recordset
        Private ReadOnly mvarOrdinal As Integer
        Private ReadOnly mvarNome As String

        Friend Sub New(ByVal pRs As Recordset, ByVal pOrdinal As Integer, ByVal pNome As String)
            mvarRs = pRs
            mvarOrdinal = pOrdinal
            mvarNome = pNome
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Name = mvarNome
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Value = mvarRs.fValor(mvarOrdinal)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A statement with parameters. CommandText names them as @Name, and each Parameter is handed
    ''' to Npgsql under its Name.
    ''' </summary>
    Public Class Command

        Private mvarCn As Connection
        Private mvarCommandText As String = ""
        Private mvarCommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Private ReadOnly mvarParametros As New Parameters

        Public Property ActiveConnection() As Connection
            Get
                ActiveConnection = mvarCn
            End Get
            Set(ByVal Value As Connection)
                mvarCn = Value
            End Set
        End Property

        Public Property CommandText() As String
            Get
                CommandText = mvarCommandText
            End Get
            Set(ByVal Value As String)
                mvarCommandText = If(Value, "")
            End Set
        End Property

        ''' <summary>
        ''' adCmdText (the default) or adCmdTable; the others are not supported here.
        ''' </summary>
        Public Property CommandType() As CommandTypeEnum
            Get
                CommandType = mvarCommandType
            End Get
            Set(ByVal Value As CommandTypeEnum)
                Select Case Value
                    Case CommandTypeEnum.adCmdText, CommandTypeEnum.adCmdTable, CommandTypeEnum.adCmdTableDirect,
                         CommandTypeEnum.adCmdUnspecified, CommandTypeEnum.adCmdUnknown
                        mvarCommandType = Value
                    Case Else
                        sLevantaErro(adErrInvalidArgument, "ADODB.Command", "CommandType")
                End Select
            End Set
        End Property

        Public ReadOnly Property Parameters() As Parameters
            Get
                Parameters = mvarParametros
            End Get
        End Property

        Public Function CreateParameter(Optional ByVal Name As String = "",
                                        Optional ByVal Type As DataTypeEnum = DataTypeEnum.adEmpty,
                                        Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional ByVal Size As Integer = 0,
                                        Optional ByVal Value As Object = Nothing) As Parameter
            Dim oPar As New Parameter
            oPar.Name = Name
            oPar.Type = Type
            oPar.Direction = Direction
            oPar.Size = Size
            oPar.Value = Value
            CreateParameter = oPar
        End Function

        ''' <summary>
        ''' Runs CommandText with the appended parameters and returns an open recordset with all its
        ''' rows. A Parameters array, as in ADO, replaces the parameters' values in order.
        ''' </summary>
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing,
                                Optional ByVal Parameters As Object = Nothing,
                                Optional ByVal Options As Integer = -1) As Recordset
            Dim lAfetados As Integer
            Dim iOpcoes As Integer

            If mvarCn Is Nothing OrElse Not mvarCn.Aberta Then sLevantaErro(adErrInvalidConnection, "ADODB.Command")
            If mvarCommandText = "" Then sLevantaErro(adErrInvalidArgument, "ADODB.Command", "CommandText")

            If Not Parameters Is Nothing AndAlso TypeOf Parameters Is Array Then
                Dim i As Integer = 0
                For Each vValor As Object In DirectCast(Parameters, Array)
                    If i >= mvarParametros.Count Then sLevantaErro(adErrInvalidArgument, "ADODB.Command", "Parameters")
                    mvarParametros(i).Value = vValor
                    i = i + 1
                Next
            End If

            iOpcoes = If(Options <> -1, Options, CInt(mvarCommandType))
            Execute = fExecuta(mvarCn, Connection.fTextoComando(mvarCommandText, iOpcoes), mvarParametros, 0, lAfetados, Nothing)
            RecordsAffected = lAfetados
        End Function

    End Class

    Public Class Parameters
        Implements IEnumerable

        Private ReadOnly mvarLista As New List(Of Parameter)

        Public Sub Append(ByVal [Object] As Parameter)
            If [Object] Is Nothing Then sLevantaErro(adErrInvalidArgument, "ADODB.Parameters")
            mvarLista.Add([Object])
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Count = mvarLista.Count
            End Get
        End Property

        ''' <summary>
        ''' By ordinal, or by name whatever its case (a leading @ is ignored).
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Parameter
            Get
                Item = Nothing
                If TypeOf Index Is String Then
                    Dim sNome As String = CStr(Index).TrimStart("@"c)
                    For Each oPar As Parameter In mvarLista
                        If String.Equals(oPar.Name.TrimStart("@"c), sNome, StringComparison.OrdinalIgnoreCase) Then
                            Item = oPar
                            Exit Property
                        End If
                    Next
                ElseIf Not Index Is Nothing AndAlso IsNumeric(Index) Then
                    Dim i As Integer = CInt(Index)
                    If i >= 0 AndAlso i < mvarLista.Count Then
                        Item = mvarLista(i)
                        Exit Property
                    End If
                End If
                sLevantaErro(adErrItemNotFound, "ADODB.Parameters", CStr(Index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            GetEnumerator = mvarLista.GetEnumerator()
        End Function

    End Class

    Public Class Parameter

        Private mvarNome As String = ""

        Public Property Name() As String
            Get
                Name = mvarNome
            End Get
            Set(ByVal Value As String)
                mvarNome = If(Value, "")
            End Set
        End Property

        Public Property Type() As DataTypeEnum
        Public Property Direction() As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput
        Public Property Size() As Integer
        Public Property Value() As Object

        ''' <summary>
        ''' The Npgsql parameter under the same name, its value converted to the ADO type. Text goes
        ''' with PostgreSQL's "unknown" type, like a quoted literal, so the server reads it as the
        ''' type of the column it is compared with.
        ''' </summary>
        Friend Function fParaNpgsql() As NpgsqlParameter
            Dim oNpg As New NpgsqlParameter
            Dim vValor As Object = Value
            Dim bNulo As Boolean = vValor Is Nothing OrElse IsDBNull(vValor)

            If mvarNome = "" Then sLevantaErro(adErrInvalidArgument, "ADODB.Parameter", "Name")
            oNpg.ParameterName = mvarNome

            Select Case Direction
                Case ParameterDirectionEnum.adParamOutput
                    oNpg.Direction = ParameterDirection.Output
                Case ParameterDirectionEnum.adParamInputOutput
                    oNpg.Direction = ParameterDirection.InputOutput
                Case ParameterDirectionEnum.adParamReturnValue
                    oNpg.Direction = ParameterDirection.ReturnValue
                Case Else
                    oNpg.Direction = ParameterDirection.Input
            End Select

            Select Case Type
                Case DataTypeEnum.adSmallInt, DataTypeEnum.adTinyInt, DataTypeEnum.adUnsignedTinyInt
                    oNpg.NpgsqlDbType = NpgsqlDbType.Smallint
                    If Not bNulo Then vValor = CShort(vValor)
                Case DataTypeEnum.adInteger
                    oNpg.NpgsqlDbType = NpgsqlDbType.Integer
                    If Not bNulo Then vValor = CInt(vValor)
                Case DataTypeEnum.adBigInt
                    oNpg.NpgsqlDbType = NpgsqlDbType.Bigint
                    If Not bNulo Then vValor = CLng(vValor)
                Case DataTypeEnum.adSingle
                    oNpg.NpgsqlDbType = NpgsqlDbType.Real
                    If Not bNulo Then vValor = CSng(vValor)
                Case DataTypeEnum.adDouble
                    oNpg.NpgsqlDbType = NpgsqlDbType.Double
                    If Not bNulo Then vValor = CDbl(vValor)
                Case DataTypeEnum.adCurrency, DataTypeEnum.adDecimal, DataTypeEnum.adNumeric
                    oNpg.NpgsqlDbType = NpgsqlDbType.Numeric
                    If Not bNulo Then vValor = CDec(vValor)
                Case DataTypeEnum.adBoolean
                    oNpg.NpgsqlDbType = NpgsqlDbType.Boolean
                    If Not bNulo Then vValor = CBool(vValor)
                Case DataTypeEnum.adDBDate
                    oNpg.NpgsqlDbType = NpgsqlDbType.Date
                    If Not bNulo Then vValor = CDate(vValor).Date
                Case DataTypeEnum.adDBTime
                    oNpg.NpgsqlDbType = NpgsqlDbType.Time
                    If Not bNulo Then vValor = CDate(vValor).TimeOfDay
                Case DataTypeEnum.adDate, DataTypeEnum.adDBTimeStamp
                    oNpg.NpgsqlDbType = NpgsqlDbType.Timestamp
                    If Not bNulo Then vValor = CDate(vValor)
                Case DataTypeEnum.adChar, DataTypeEnum.adWChar, DataTypeEnum.adVarChar, DataTypeEnum.adVarWChar,
                     DataTypeEnum.adLongVarChar, DataTypeEnum.adLongVarWChar, DataTypeEnum.adBSTR
                    oNpg.NpgsqlDbType = NpgsqlDbType.Unknown
                    If Not bNulo Then vValor = CStr(vValor)
                Case Else
                    ' adEmpty / adVariant: Npgsql picks the type from the value.
            End Select

            oNpg.Value = If(bNulo, DBNull.Value, vValor)
            fParaNpgsql = oNpg
        End Function

    End Class

End Namespace
