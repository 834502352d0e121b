''' <summary>
''' Reads the branches of a company from FILIAL over one connection and exposes the current row
''' through its properties. Failures go to CodErro, MsgErro and TipoErro; Retorno is 0 when a row is
''' loaded, 1 when there is no row or the end is reached, and 2 on an error.
''' </summary>
Friend Class oFilial
    Implements IDisposable

    Private mvarCn              As ADODB.Connection
    Private mvarDset            As ADODB.Recordset

    Private mvarDBClasse        As Short

    Private mvarRetorno         As Short
    Private mvarTotalSet        As Boolean
    Private mvarCodEmpresa      As String
    Private mvarUsrID           As String
    Private mvarSupervisor      As Short
    Private mvarTipoRestricao   As Short

    Private mvarCodErro         As Integer
    Private mvarMsgErro         As String
    Private mvarTipoErro        As CRLib80.crEnumTipoErro

    Private mfilNroFilial       As Short
    Private mfilNome            As String

    Public WriteOnly Property CodEmpresa() As String
        Set(pCod As String)
            mvarCodEmpresa = pCod
        End Set
    End Property

    ''' <summary>
    ''' Stored trimmed and upper-cased, as oTipoPessoa.UsrID is.
    ''' </summary>
    Public WriteOnly Property UsrID() As String
        Set(pCod As String)
            mvarUsrID = Trim(UCase(pCod))
        End Set
    End Property

    Public WriteOnly Property Supervisor() As Short
        Set(pCod As Short)
            mvarSupervisor = pCod
        End Set
    End Property

    Public WriteOnly Property TipoRestricao() As Short
        Set(pCod As Short)
            mvarTipoRestricao = pCod
        End Set
    End Property

    Public WriteOnly Property TotalSet() As Boolean
        Set(pCod As Boolean)
            mvarTotalSet = pCod
        End Set
    End Property

    Public ReadOnly Property NroFilial() As Short
        Get
            Return mfilNroFilial
        End Get
    End Property

    Public ReadOnly Property NomeFilial() As String
        Get
            Return mfilNome
        End Get
    End Property

    Public ReadOnly Property Retorno() As Short
        Get
            Return mvarRetorno
        End Get
    End Property

    Public ReadOnly Property CodErro() As Integer
        Get
            Return mvarCodErro
        End Get
    End Property

    Public ReadOnly Property MsgErro() As String
        Get
            Return mvarMsgErro
        End Get
    End Property

    ''' <summary>
    ''' Lists the company's branches ordered by number. As in oTipoPessoa, the user's profiles limit
    ''' them only when Supervisor is nonzero and TipoRestricao is 2 or more: then only the branches
    ''' granted to his profiles come, one row for each granted department, the rows of one branch
    ''' together.
    ''' </summary>
    Public Sub MontaSet()
    On Error GoTo Trata_Erro

Dim oCmd  As New ADODB.Command
Dim sSQL  As String

    If Not (mvarDset Is Nothing) Then
        mvarDset.Close()
    End If
    mvarDset = Nothing

    sSQL = "SELECT F.filNroFilial, F.filNome FROM FILIAL F"
    If mvarSupervisor = 0 Or mvarTipoRestricao < 2 Then
        sSQL = sSQL & " WHERE F.filCodEmpresa = @CodEmpresa"
    Else
        sSQL = sSQL & ", SIS_PERFIL_LOTACAO PL, SIS_USUARIO_PERFIL UP"
        sSQL = sSQL & " WHERE F.filCodEmpresa = @CodEmpresa"
        sSQL = sSQL & " AND PL.CodEmpresa = F.filCodEmpresa"
        sSQL = sSQL & " AND PL.NroFilial = F.filNroFilial"
        sSQL = sSQL & " AND PL.CodPerfil = UP.CodPerfil"
        sSQL = sSQL & " AND UP.CodUsuario = @CodUsuario"
        oCmd.Parameters.Append(oCmd.CreateParameter("CodUsuario", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Len(mvarUsrID), mvarUsrID))
    End If
    sSQL = sSQL & " ORDER BY F.filNroFilial ASC"
    oCmd.Parameters.Append(oCmd.CreateParameter("CodEmpresa", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Len(mvarCodEmpresa), mvarCodEmpresa))

    oCmd.ActiveConnection = mvarCn
    oCmd.CommandText = sSQL
    mvarDset = oCmd.Execute()

    If mvarDset.EOF Then
      mvarRetorno = 1
      Exit Sub
    End If

    sMoveDados()

    Exit Sub

Trata_Erro:
    mvarCodErro = Err.Number
    mvarMsgErro = Err.Description
    mvarTipoErro = crEnumTipoErro.cr0Sistema
    mvarRetorno = 2

    End Sub

    Private Sub sMoveDados()
    On Error GoTo Trata_Erro

    mfilNroFilial = mvarDset.Fields("filNroFilial").Value
    mfilNome = "" & mvarDset.Fields("filNome").Value

    mvarRetorno = 0

    Exit Sub

Trata_Erro:
    mvarCodErro = Err.Number
    mvarMsgErro = Err.Description
    mvarTipoErro = crEnumTipoErro.cr0Sistema
    mvarRetorno = 2
    End Sub

    Public Sub LeProximo()

    On Error Resume Next

    If (mvarDset Is Nothing) Then
        mvarRetorno = 1
        Exit Sub
    End If

    mvarDset.MoveNext()
    If Err.Number <> 0 Then
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.cr0Sistema
        mvarRetorno = 2
    ElseIf mvarDset.EOF Then
        mvarRetorno = 1
    Else
        sMoveDados()
    End If

    End Sub

    ''' <summary>
    ''' Only the recordset is closed; the connection taken from goConexao in New is left open.
    ''' </summary>
    Private Sub Class_Terminate_VB6()
        On Error Resume Next
        If Not (mvarDset Is Nothing) Then
            mvarDset.Close()
        End If
        mvarDset = Nothing
    End Sub

    Public Sub New()
        MyBase.New()
        mvarCn = goConexao
        mvarDset = Nothing
        mvarDBClasse = giDBClasse
        mvarTotalSet = True
        mvarCodEmpresa = ""
        mvarUsrID = ""
        mvarMsgErro = ""
        mfilNome = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
End Class
