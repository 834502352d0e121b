' Module-wide state and helpers for loading branches and person types and building branch
' restriction SQL, plus the oPickList reader class. CR_fCarregaFiliais and CR_fCarregaTpPess fill
' the cached arrays FIL and TPP. The lookup functions scan those arrays linearly, so they assume
' the loaders have already run. CR_fGetSqlAplRestricao turns FIL, optionally crossed with the
' user's lotações read through oPickList, into an extra AND clause. oPickList runs a query on
' goConexao and exposes one row at a time through Codigo and Descricao, setting Retorno to 0 for a
' row, 1 for end of data and 2 for an error.
Option Strict Off
Option Explicit On

Imports CRLib80
Imports CRSql80
Imports CRRegMgr80

Module MATRBib

    Public oDll As New CRBiblioteca
    Public oSql As New CRSql
    Public oReg As New CRRegistry
    Public PROP As New oSelect
    ''' <summary>
    ''' Filled by CR_fCarregaTpPess with one entry per distinct person type code, in the order the
    ''' rows arrive.
    ''' </summary>
    Public TPP() As TD_TpPessoa
    ''' <summary>
    ''' Filled once by CR_fCarregaFiliais with one entry per distinct branch number, in the order
    ''' the rows arrive.
    ''' </summary>
    Public FIL() As TD_Filial
    Public gsDBEsquema As String = ""
    Public gsUsrPerfis As String = ""
    Public TpPessVincFolha As String = ""
    ''' <summary>
    ''' Customization code read from global parameter 6. CR_fCarregaTpPess compares its trimmed
    ''' value to choose extra behaviour.
    ''' </summary>
    Public sCodCust As String = ""
    Public goConexao As ADODB.Connection
    Public giDBClasse As Short
    Public gfUnicoAgrupam As Boolean
    ''' <summary>
    ''' Guard for CR_fCarregaFiliais. It becomes True only after a successful load, so failed loads
    ''' are retried on the next call.
    ''' </summary>
    Public gfCarregado As Boolean
    Public oMatr As oMatrExterna
    Public SelecaoCarregada As Boolean
    Public RegPorBloco As Integer

    ''' <summary>
    ''' Returns the index of the first TPP entry whose Tipo equals pTpPess. The -1 assigned first
    ''' stays the result when no entry matches.
    ''' </summary>
    Public Function CR_fGetPessoa(ByVal pTpPess As String) As Short

        On Error Resume Next
        CR_fGetPessoa = -1

        For x As Short = 0 To UBound(TPP)
            If TPP(x).Tipo = pTpPess Then
                CR_fGetPessoa = x
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the Nome of the first FIL entry with the given number, or the empty string assigned
    ''' first when none matches.
    ''' </summary>
    Public Function CR_fGetFilial(ByVal pFilial As Short) As String

        On Error Resume Next
        CR_fGetFilial = ""

        For x As Short = 0 To UBound(FIL)
            If FIL(x).numero = pFilial Then
                CR_fGetFilial = FIL(x).Nome
                Exit For
            End If
        Next


    End Function

    ''' <summary>
    ''' Copies the matching person type's fields into PROP. When nothing matches, PROP keeps
    ''' whatever values it held before.
    ''' </summary>
    Public Sub CR_sBuscaDadosTpPess(ByVal pTpPess As String)

        On Error Resume Next

        For x As Short = 0 To UBound(TPP)
            If TPP(x).Tipo = pTpPess Then
                PROP.TipoPessoaCodigo = TPP(x).Tipo
                PROP.TipoPessoaDenom = TPP(x).Denom
                PROP.TipoPessoaCadastro = TPP(x).Cadastro
                PROP.TipoPessoaFisJur = TPP(x).FisJur
                PROP.CodAgrupMatricula = TPP(x).CodAgrup
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' pTipo 2 yields one OR term per branch. With FIL numbers 1 and 3 the result is " AND
    ''' (ME.mteNroFilial = %1 OR ME.mteNroFilial = %3)". pTipo 3 pairs each branch with each lotação
    ''' the user may see there. Every other pTipo returns "".
    ''' </summary>
    Public Function CR_fGetSqlAplRestricao(ByVal pTipo As Short) As String

        On Error GoTo l1
        Dim x As Short
        Dim mRestr As String = ""
        Dim oVar As New oPickList

        If pTipo = 2 Then

            For x = 0 To UBound(FIL)
                If mRestr = "" Then
                    mRestr = " AND ("
                Else
                    mRestr = mRestr & " OR "
                End If
                ' The % and $[ ] markers are the placeholder forms MontaSet hands to
                ' oSql.CR_Traduz, so this fragment carries untranslated markers rather than final
                ' literals.
                mRestr = mRestr & "ME.mteNroFilial = %" & CStr(FIL(x).numero)
            Next
            mRestr = mRestr & ")"

        ElseIf pTipo = 3 Then

            mRestr = ""

            For x = 0 To UBound(FIL)

                With oVar
                    .UserID = PROP.UsrID
                    .CodEmpresa = PROP.CodigoEmpresa
                    .NroFilial = FIL(x).numero
                    ' Set 2 falls into the final Else branch of MontaSet, lotações by user
                    ' profile. It uses the UserID, CodEmpresa and NroFilial just assigned. The
                    ' inner loop stops when LeProximo sets Retorno to 1 or 2.
                    .MontaSet(2)
                    While .Retorno = 0
                        If mRestr = "" Then
                            mRestr = " AND ("
                        Else
                            mRestr = mRestr & " OR "
                        End If
                        mRestr = mRestr & "(ME.mteNroFilial = %" & CStr(FIL(x).numero)
                        mRestr = mRestr & " AND PFU.pfuCodLotacao = $[" & .Codigo & "])"
                        .LeProximo(2)
                    End While
                End With
            Next
            ' The parenthesis is closed only when at least one pair was added. A user with no
            ' lotação in any branch therefore gets "" instead of a dangling " AND (".
            If mRestr <> "" Then mRestr = mRestr & ")"

        End If

l0:
        CR_fGetSqlAplRestricao = mRestr
        oVar = Nothing

        Exit Function
l1:
        ' Any error discards the partial text, so callers get either a complete clause or "".
        mRestr = ""
        Resume l0

    End Function

    ''' <summary>
    ''' Loads branches only once. After gfCarregado is set, later calls return True without querying
    ''' again. If no rows come back, PROP gets code 149. A failure inside oFilial copies its own
    ''' code and message into PROP.
    ''' </summary>
    Public Function CR_fCarregaFiliais() As Boolean

        On Error GoTo l1
        Dim oVar As New oFilial
        Dim x As Short
        Dim FilialAtu As Short

        CR_fCarregaFiliais = True
        If gfCarregado Then Exit Function

        With oVar
            .CodEmpresa = PROP.CodigoEmpresa
            .Supervisor = PROP.UsrSupervisor
            .TipoRestricao = PROP.UsrRestricao
            .UsrID = PROP.UsrID
            .TotalSet = True
            .MontaSet()
            If .Retorno = 1 Then
                CR_fCarregaFiliais = False
                PROP.CodErro = 149
                PROP.MsgErro = ""
                PROP.TipoErro = crEnumTipoErro.crErro
                Exit Function
            ElseIf .Retorno = 2 Then
                CR_fCarregaFiliais = False
                PROP.CodErro = .CodErro
                PROP.MsgErro = .MsgErro
                PROP.TipoErro = crEnumTipoErro.crErro
                Exit Function
            End If

            ' Consecutive rows with the same NroFilial collapse into one entry. Rows for branches
            ' 1,1,2 give FIL = {1, 2}. Because FilialAtu starts at 0, a row whose branch number is
            ' 0 is not added.
            x = 0
            ReDim FIL(0)
            FilialAtu = 0
            Do While .Retorno = 0
                If .NroFilial <> FilialAtu Then
                    ReDim Preserve FIL(x)
                    FIL(x).numero = .NroFilial
                    FIL(x).Nome = .NomeFilial
                    x = x + 1
                    FilialAtu = .NroFilial
                End If
                .LeProximo()
            Loop
        End With
        oVar = Nothing
        gfCarregado = True

l0:

        Exit Function
l1:
        PROP.CodErro = Err.Number
        PROP.MsgErro = Err.Description
        PROP.TipoErro = crEnumTipoErro.crErroTratado
        CR_fCarregaFiliais = False
        Resume l0

    End Function

    ''' <summary>
    ''' Rebuilds TPP on every call, since it has no loaded flag. It also refreshes sCodCust,
    ''' gfUnicoAgrupam and, for one customization code, RegPorBloco from global parameter 38. If no
    ''' rows come back, PROP gets code 1050 and the function returns False.
    ''' </summary>
    Public Function CR_fCarregaTpPess() As Boolean

        On Error GoTo l1
        Dim Q As Short
        Dim oVar As New oTipoPessoa
        Dim mCodTpPessValidos As String = ""
        Dim mCodTpPessAtu As String = ""

        CR_fCarregaTpPess = True
        sCodCust = ""

        sCodCust = oVar.GetParamGlobal(6)

        If Trim(sCodCust) = "CST0007" Then
            ' For this customization, only type codes found inside the string from GetParamEmpresa
            ' are kept.
            mCodTpPessValidos = oVar.GetParamEmpresa
        End If

        If Trim(sCodCust) = "CST0049" Then
            RegPorBloco = Val(oVar.GetParamGlobal(38))
        End If

        With oVar
            gfUnicoAgrupam = False
            If .UnicoAgrupMatr <> "" Then
                gfUnicoAgrupam = True
            End If

            .PesFisCadastro = PROP.FixTipoCadastro
            .TipoFisJur = PROP.FixTipoDePessoa
            .Supervisor = PROP.UsrSupervisor
            .TipoRestricao = PROP.UsrRestricao

            .UsrID = PROP.UsrID
            .MontaSet()

            If .Retorno = 1 Then
                PROP.CodErro = 1050
                PROP.MsgErro = ""
                PROP.TipoErro = crEnumTipoErro.crErro
                CR_fCarregaTpPess = False
                Exit Function
            End If
            Q = 0
            ' TPP starts as one default element. If the filter rejects every row, that empty
            ' element is what remains.
            ReDim TPP(0)
            mCodTpPessAtu = ""
            Do While .Retorno = 0
                If Trim(sCodCust) = "CST0007" Then
                    ' InStr matches substrings, so a code passes whenever it appears anywhere in
                    ' the list text. For example, code "1" passes against "01,02".
                    If InStr(mCodTpPessValidos, .CodTipoPessoa) = 0 Then
                        GoTo ProximoRegistro
                    End If
                End If
                ' Same consecutive de-duplication as the branch loader. Rows for a type code are
                ' expected to arrive adjacent.
                If .CodTipoPessoa <> mCodTpPessAtu Then
                    ReDim Preserve TPP(Q)
                    TPP(Q).Cadastro = .PesFisCadastro
                    TPP(Q).FisJur = .TipoFisJur
                    TPP(Q).CodAgrup = .CodAgrupMatr
                    TPP(Q).Denom = .Denominacao
                    TPP(Q).Tipo = .CodTipoPessoa
                    Q = Q + 1
                    mCodTpPessAtu = .CodTipoPessoa
                End If
ProximoRegistro:
                .LeProximo()
            Loop

        End With
        oVar = Nothing

l0:
        Exit Function
l1:
        PROP.CodErro = Err.Number
        PROP.MsgErro = Err.Description
        PROP.TipoErro = crEnumTipoErro.crErroTratado
        CR_fCarregaTpPess = False
        Resume l0

    End Function

End Module

''' <summary>
''' Reads cargos, lotações, selection processes or a user's lotações per branch, depending on pQual.
''' Call MontaSet first, then LeProximo with the same pQual until Retorno is no longer 0.
''' </summary>
<System.Runtime.InteropServices.ProgId("SolvaVia.oPickList")> _
<VBLibrary.VB6ObjectAttribute("SolvaVia.oPickList")> _
Public Class oPickList
    Implements System.IDisposable

    Private mvarCn As ADODB.Connection
    Private mvarDset As ADODB.Recordset
    Private mvarDBClasse As Short
    ''' <summary>
    ''' 0 means Codigo and Descricao hold a row, 1 means no more rows, 2 means CodErro, MsgErro and
    ''' TipoErro describe a failure.
    ''' </summary>
    Private mvarRetorno As Short
    Private mvarCodErro As Integer
    Private mvarMsgErro As String
    Private mvarTipoErro As CRLib80.crEnumTipoErro

    Private mvarCodEmpresa As String
    Private mvarCodigo As String
    Private mvarDescricao As String
    Private mvarUsrID As String
    Private mvarNroFilial As String
    Private mvarTipoRestricao As Short

    Public WriteOnly Property CodEmpresa() As String
        Set(ByVal Value As String)
            mvarCodEmpresa = Value
        End Set
    End Property

    Public WriteOnly Property UserID() As String
        Set(ByVal Value As String)
            mvarUsrID = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text because MontaSet splices it directly after a % placeholder.
    ''' </summary>
    Public WriteOnly Property NroFilial() As Short
        Set(ByVal Value As Short)
            mvarNroFilial = CStr(Value)
        End Set
    End Property

    Friend Property Codigo() As String
        Get
            Codigo = mvarCodigo
        End Get
        Set(ByVal Value As String)
            mvarCodigo = Value
        End Set
    End Property

    Friend Property Descricao() As String
        Get
            Descricao = mvarDescricao
        End Get
        Set(ByVal Value As String)
            mvarDescricao = Value
        End Set
    End Property

    Public ReadOnly Property Retorno() As Short
        Get
            Retorno = mvarRetorno
        End Get
    End Property

    Public ReadOnly Property CodErro() As Integer
        Get
            CodErro = mvarCodErro
        End Get
    End Property

    Public ReadOnly Property TipoErro() As crEnumTipoErro
        Get
            TipoErro = mvarTipoErro
        End Get
    End Property

    Public ReadOnly Property MsgErro() As String
        Get
            MsgErro = mvarMsgErro
        End Get
    End Property

    Public WriteOnly Property TipoRestricao() As Short
        Set(ByVal Value As Short)
            mvarTipoRestricao = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the SQL for pQual and opens the recordset. It then loads the first row through
    ''' sMoveDados or reports 1 when the result is empty. Any pQual other than 0, 1 or 3, including
    ''' the 2 used by CR_fGetSqlAplRestricao, takes the lotações-by-profile branch.
    ''' </summary>
    Public Sub MontaSet(ByVal pQual As Short)

        'pQual: 0=Cargos
        '       1=Lotacoes
        '       3=Processos Seletivos
        '       5=Lotacoes x Perfis
        On Error GoTo l1
        Dim sSql As String = ""
        Dim BoP As Boolean
        ' Dropping the previous recordset makes a later LeProximo report 1 if this call fails
        ' before a new query runs.
        mvarDset = Nothing

        If pQual = 0 Then
            sSql = "SELECT CodCargo FROM CES_CARGO"
            If oSql.CR_Traduz(sSql, False) Then
                mvarDset = mvarCn.Execute(oSql.CR_SQLGerado)
            Else
                mvarCodErro = 1019
                mvarMsgErro = oSql.CR_MsgErro
                mvarTipoErro = crEnumTipoErro.crErro
                mvarRetorno = 2
                Exit Sub
            End If

            ' The probe walks every CodCargo and stays True only when all are non-null and
            ' numeric. An empty table also leaves it True.
            BoP = True
            Do While Not mvarDset.EOF
                If Not VBLibrary.VB6VariantMethods.IsNull6(mvarDset.Fields("CodCargo").Value) Then
                    If IsNumeric(mvarDset.Fields("CodCargo").Value) Then
                        mvarDset.MoveNext()
                    Else
                        BoP = False
                        Exit Do
                    End If
                Else
                    BoP = False
                    Exit Do
                End If
            Loop

        End If

        'Não havia extração de ID da Empresa que definia o cargo, 04/09/2003
        If pQual = 0 Then
            sSql = "SELECT * FROM CES_CARGO C,EMPRESA_DESCRITOR ED" &
            " WHERE C.CodEmpresa=ED.dcrCodEmpCargo" &
            " AND ED.dcrCodEmpresa='" & Replace(mvarCodEmpresa, "'", "''") & "'" &
            " AND C.Habilitado=0"
            ' Numeric ordering uses the conversion function for the database class in
            ' mvarDBClasse, with TO_NUMBER for classes other than 0 and 2. Without it, codes would
            ' sort as text, putting "10" before "9".
            If BoP = True Then
                If mvarDBClasse = 0 Then
                    sSql = sSql & " ORDER BY Val(C.Codcargo) ASC"
                ElseIf mvarDBClasse = 1 Then
                    sSql = sSql & " ORDER BY TO_NUMBER(C.Codcargo) ASC"
                ElseIf mvarDBClasse = 2 Then
                    sSql = sSql & " ORDER BY Cast(C.Codcargo as int) ASC"
                Else
                    sSql = sSql & " ORDER BY TO_NUMBER(C.Codcargo) ASC"
                End If
            Else
                sSql = sSql & " ORDER BY C.Codcargo ASC"
            End If

        ElseIf pQual = 1 Then
            ' With restriction type 3, lotações are limited to those linked to one of the user's
            ' profiles.
            If mvarTipoRestricao = 3 Then
                sSql = "SELECT * FROM LOTACAO L,SIS_PERFIL_LOTACAO PL,EMPRESA_DESCRITOR ED"
                sSql = sSql & " WHERE L.lotCodEmpresa=ED.dcrCodEmpLotac"
                sSql = sSql & " AND L.lotCodLotacao=PL.CodLotacao"
                sSql = sSql & " AND PL.CodEmpresa=$[" & mvarCodEmpresa & "]"
                sSql = sSql & " AND PL.CodPerfil IN"
                sSql = sSql & " (SELECT UP.CodPerfil FROM SIS_USUARIO_PERFIL UP"
                sSql = sSql & " WHERE UP.CodUsuario=$[" & mvarUsrID & "])"
            Else
                sSql = "SELECT * FROM LOTACAO L,EMPRESA_DESCRITOR ED"
                sSql = sSql & " WHERE L.lotCodEmpresa=ED.dcrCodEmpLotac"
            End If

            sSql = sSql & " AND ED.dcrCodEmpresa=$[" & mvarCodEmpresa & "]"
            sSql = sSql & " AND L.lotHabilitado=%0"
            sSql = sSql & " ORDER BY L.lotCodLotacao ASC"

        ElseIf pQual = 3 Then

            sSql = "SELECT * FROM RES_PROC_SELETIVO PS"
            sSql = sSql & " WHERE PS.pslCodEmpresa=$[" & mvarCodEmpresa & "]"
            sSql = sSql & " AND PS.pslStatus=%0"
            sSql = sSql & " ORDER BY PS.pslCodProcSeletivo ASC"

        Else
            '--- Lotacoes x Perfis
            sSql = "SELECT DISTINCT PL.CodLotacao "
            sSql = sSql & " FROM SIS_PERFIL_LOTACAO PL, SIS_USUARIO_PERFIL UP"
            sSql = sSql & " WHERE PL.CodPerfil=UP.CodPerfil"
            sSql = sSql & " AND UP.CodUsuario=$[" & mvarUsrID
            sSql = sSql & "] AND PL.CodEmpresa=$[" & mvarCodEmpresa
            sSql = sSql & "] AND PL.NroFilial=%" & mvarNroFilial
            sSql = sSql & " ORDER BY PL.CodLotacao"
        End If

        If pQual = 0 Then
            ' The cargo statement contains a finished quoted literal instead of placeholders, so
            ' it runs without CR_Traduz.
            mvarDset = mvarCn.Execute(sSql)
        Else
            With oSql
                If .CR_Traduz(sSql, False) Then
                    mvarDset = mvarCn.Execute(.CR_SQLGerado)
                Else
                    mvarCodErro = 1019
                    mvarMsgErro = .CR_MsgErro
                    mvarTipoErro = crEnumTipoErro.crErro
                    mvarRetorno = 2
                    Exit Sub
                End If
            End With
        End If

        If mvarDset.EOF Then
            mvarRetorno = 1
        Else
            sMoveDados(pQual)
        End If

        Exit Sub
l1:
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crErroTratado
        mvarRetorno = 2

    End Sub

    ''' <summary>
    ''' pQual must match the value given to MontaSet, because sMoveDados picks column names by it.
    ''' When no recordset exists, the call reports end of data.
    ''' </summary>
    Public Sub LeProximo(ByVal pQual As Short)

        On Error Resume Next
        If mvarDset Is Nothing Then
            mvarRetorno = 1
        Else
            mvarDset.MoveNext()
            If Err.Number <> 0 Then
                mvarCodErro = Err.Number
                mvarMsgErro = Err.Description
                mvarTipoErro = crEnumTipoErro.crErroTratado
                mvarRetorno = 2
            ElseIf mvarDset.EOF Then
                mvarRetorno = 1
            Else
                sMoveDados(pQual)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the current row into Codigo and Descricao. Prefixing with "" turns a null description
    ''' into text. Codigo gets no such treatment, so a null code lands in l0 with Retorno 2. The
    ''' lotações-by-profile case leaves Descricao at its previous value.
    ''' </summary>
    Private Sub sMoveDados(ByVal pQual As Short)

        On Error GoTo l0
        If mvarDset Is Nothing Then
            mvarRetorno = 1
            Exit Sub
        End If

        If mvarDset.EOF Then
            mvarRetorno = 1
            Exit Sub
        End If

        If pQual = 0 Then
            'Cargos
            mvarCodigo = mvarDset.Fields("CodCargo").Value
            mvarDescricao = "" & mvarDset.Fields("Denominacao").Value
        ElseIf pQual = 1 Then
            'Lotacoes
            mvarCodigo = mvarDset.Fields("lotCodLotacao").Value
            mvarDescricao = "" & mvarDset.Fields("lotDenominacao").Value
        ElseIf pQual = 3 Then
            mvarCodigo = mvarDset.Fields("pslCodProcSeletivo").Value
            mvarDescricao = "" & mvarDset.Fields("pslDenominacao").Value
        Else
            'Lotacoes x Perfis
            mvarCodigo = mvarDset.Fields("CodLotacao").Value
        End If

        mvarRetorno = 0

        Exit Sub
l0:
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crErroTratado
        mvarRetorno = 2

    End Sub


    Private Sub Class_Initialize_VB6()

    End Sub

    Private Sub Class_Terminate_VB6()

        On Error Resume Next
        mvarDset = Nothing

    End Sub


    ''' <summary>
    ''' Captures goConexao and giDBClasse at construction. Those module fields must be set before an
    ''' instance is created, and later changes do not reach existing instances.
    ''' </summary>
    Protected Friend Sub New()
        MyBase.New()
        mvarCn = goConexao
        mvarDset = New ADODB.Recordset
        mvarDBClasse = giDBClasse
        mvarMsgErro = ""
        mvarCodEmpresa = ""
        mvarUsrID = ""
        mvarNroFilial = ""
        mvarCodigo = ""
        mvarDescricao = ""
        Class_Initialize_VB6()
    End Sub

    ''' <summary>
    ''' Only the recordset reference is released. The connection belongs to the module and is left
    ''' open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
End Class
