Imports ADODB
Imports CRLib80
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

''' <summary>
''' Loads rows of MATRICULA_EXTERNA, joined to PESSOA_PESS and TIPO_PESSOA (and to employee tables
''' for non-candidates), into the property fields one row at a time. Callers set the filter
''' properties, call MontaSetMat, MontaSetInd, BuscaPessoa or BuscaMatricula, check Retorno, then
''' call LeProximo to step through the remaining rows.
''' </summary>
Friend Class oMatrExterna
    Implements IDisposable

    ''' <summary>
    ''' Taken from goConexao in the constructor; MontaSetInd, BuscaPessoa and BuscaMatricula run
    ''' their queries through it.
    ''' </summary>
    Private mvarCn As Connection
    ''' <summary>
    ''' Current result set. Each query method replaces it, sMoveDados reads from it, LeProximo
    ''' advances it, and disposal closes it.
    ''' </summary>
    Private mvarDset As Recordset
    Private mvarDBClasse As Short

    ''' <summary>
    ''' Outcome of the last call. 0 means a row was copied into the properties, 1 means no row was
    ''' found or the end was reached, and 2 means an error, with CodErro, MsgErro and TipoErro
    ''' filled in.
    ''' </summary>
    Private mvarRetorno As Short
    ''' <summary>
    ''' Filter on mteUltSituacao, applied to non-candidates only. 0, the value a new instance starts
    ''' with, excludes situation 3; 1 keeps only situation 3; any other value adds no filter.
    ''' </summary>
    Private mvarUltSit As Short
    Private mvarTotalSet As Boolean
    ''' <summary>
    ''' Chooses the filter and sort for MontaSetMat mode 0: 0 pages by registration number, any
    ''' other value pages by name. Every mode other than 0 sets it to 1, and it stays 1 for later
    ''' calls on the same instance.
    ''' </summary>
    Private mvarOrdemSet As Short
    Private mvarBuscaBloco As Boolean

    Private mvarEEM As Short

    ''' <summary>
    ''' When greater than zero, MontaSetMat and BuscaMatricula restrict TIPO_PESSOA.tppTipoFisJur to
    ''' this value; 0 adds no restriction.
    ''' </summary>
    Private mvarFixTipoFisJur As Short
    ''' <summary>
    ''' Same rule as the field above, applied to tppPesFisCadastro.
    ''' </summary>
    Private mvarFixTipoCadastro As Short

    Private mvarCodErro As Integer
    Private mvarMsgErro As String
    Private mvarTipoErro As crEnumTipoErro
    ''' <summary>
    ''' MontaSetMat uses the cargo and lotação filters only for non-candidates, and an empty string
    ''' skips them. sMoveDados overwrites mvarCodLotacao with the lotação of the loaded row.
    ''' </summary>
    Private mvarCodCargo As String
    Private mvarCodLotacao As String
    ''' <summary>
    ''' Comparison operator text that is placed between the contract start date column and
    ''' mvarDtAdmissao. The condition is added only when both values are non-empty.
    ''' </summary>
    Private mvarRelDtAdm As String
    Private mvarRelDtDem As String
    Private mvarDtAdmissao As Object
    Private mvarDtDemissao As Object
    ''' <summary>
    ''' SQL text appended unchanged to the WHERE clause for non-candidates, so it must begin with
    ''' its own AND.
    ''' </summary>
    Private mvarStrRestricao As String

    'M A T R I C U L A  E X T E R N A
    Private mmteCodEmpresa As String
    Private mmteNroFilialChave As Short
    Private mmteCodAgrupMatr As String
    ''' <summary>
    ''' Compared with 1 throughout. 1 selects candidates and drops the PESSOA_FUNC joins; any other
    ''' value treats the rows as employees.
    ''' </summary>
    Private mmteCandidato As Short
    Private mmteNroMatrExterno As Integer
    Private mmteCodPessoa As Integer
    Private mmteNomeExtenso As String
    ''' <summary>
    ''' 0 means every branch; a positive value adds an mteNroFilial condition.
    ''' </summary>
    Private mmteNroFilial As Short
    Private mmteUltSituacao As String
    Private mmteReserva As String
    'P E S S O A  P E S S
    Private mpesTipoPessoa As String    'CHAVE ESTRANGEIRA
    'T I P O   P E S S O A
    Private mtppDenominacao As String

    'variaveis adicionais
    Private mpesNomeReduz As Short 'CHAVE

    Private mmteNroMatrExtFinal As Integer

#Region "Propriedades"

    Public Property CodEmpresa() As String
        Get
            CodEmpresa = mmteCodEmpresa
        End Get
        Set(ByVal Value As String)
            mmteCodEmpresa = Value
        End Set
    End Property

    Public Property NroFilialChave() As Short
        Get
            NroFilialChave = mmteNroFilialChave
        End Get
        Set(ByVal Value As Short)
            mmteNroFilialChave = Value
        End Set
    End Property

    Public Property CodAgrupMatr() As String
        Get
            CodAgrupMatr = mmteCodAgrupMatr
        End Get
        Set(ByVal Value As String)
            mmteCodAgrupMatr = Value
        End Set
    End Property

    Public WriteOnly Property CodCargo() As String
        Set(ByVal Value As String)
            mvarCodCargo = Value
        End Set
    End Property

    Public WriteOnly Property EEM() As Short
        Set(ByVal Value As Short)
            mvarEEM = Value
        End Set
    End Property

    Public WriteOnly Property StringRestricao() As String
        Set(ByVal Value As String)
            mvarStrRestricao = Value
        End Set
    End Property

    Public WriteOnly Property FixTipoFisJur() As Short
        Set(ByVal Value As Short)
            mvarFixTipoFisJur = Value
        End Set
    End Property

    Public WriteOnly Property FixTipoCadastro() As Short
        Set(ByVal Value As Short)
            mvarFixTipoCadastro = Value
        End Set
    End Property

    Public Property CodLotacao() As String
        Get
            CodLotacao = mvarCodLotacao
        End Get
        Set(ByVal Value As String)
            mvarCodLotacao = Value
        End Set
    End Property

    Public WriteOnly Property RelDtAdm() As String
        Set(ByVal Value As String)
            mvarRelDtAdm = Value
        End Set
    End Property

    Public WriteOnly Property RelDtDem() As String
        Set(ByVal Value As String)
            mvarRelDtDem = Value
        End Set
    End Property

    Public WriteOnly Property DataAdmissao() As Object
        Set(ByVal Value As Object)
            mvarDtAdmissao = Value
        End Set
    End Property

    Public WriteOnly Property DataDemissao() As Object
        Set(ByVal Value As Object)
            mvarDtDemissao = Value
        End Set
    End Property

    Public Property Candidato() As Short
        Get
            Candidato = mmteCandidato
        End Get
        Set(ByVal Value As Short)
            mmteCandidato = Value
        End Set
    End Property

    Public Property NroMatrExterno() As Integer
        Get
            NroMatrExterno = mmteNroMatrExterno
        End Get
        Set(ByVal Value As Integer)
            mmteNroMatrExterno = Value
        End Set
    End Property

    Public WriteOnly Property NroMatrExtFinal() As Integer
        Set(ByVal Value As Integer)
            mmteNroMatrExtFinal = Value
        End Set
    End Property

    Public Property CodPessoa() As Integer
        Get
            CodPessoa = mmteCodPessoa
        End Get
        Set(ByVal Value As Integer)
            mmteCodPessoa = Value
        End Set
    End Property

    Public Property NomeExtenso() As String
        Get
            NomeExtenso = mmteNomeExtenso
        End Get
        Set(ByVal Value As String)
            mmteNomeExtenso = Value
        End Set
    End Property

    Public Property NroFilial() As Short
        Get
            NroFilial = mmteNroFilial
        End Get
        Set(ByVal Value As Short)
            mmteNroFilial = Value
        End Set
    End Property

    Public Property UltSituacao() As String
        Get
            UltSituacao = mmteUltSituacao
        End Get
        Set(ByVal Value As String)
            mmteUltSituacao = Value
        End Set
    End Property

    Public Property TipoPessoa() As String
        Get
            TipoPessoa = mpesTipoPessoa
        End Get
        Set(ByVal Value As String)
            ' Stored in upper case. When non-empty it becomes an exact pesTipoPessoa condition in
            ' MontaSetMat and MontaSetInd, and in BuscaMatricula when SelecaoCarregada is true.
            mpesTipoPessoa = UCase(Value)
        End Set
    End Property

    Public ReadOnly Property TipoPessoaDenominacao() As String
        Get
            ' Filled only by sMoveDados from TIPO_PESSOA.tppDenominacao; the property has no
            ' setter.
            TipoPessoaDenominacao = mtppDenominacao
        End Get
    End Property

    Public Property Reserva() As String
        Get
            Reserva = mmteReserva
        End Get
        Set(ByVal Value As String)
            mmteReserva = Value
        End Set
    End Property

    Public ReadOnly Property Retorno() As Short
        Get
            ' Read after every query or LeProximo call to tell a loaded row (0) from no more rows
            ' (1) and an error (2).
            Retorno = mvarRetorno
        End Get
    End Property

    Public WriteOnly Property SetUltSit() As Short
        Set(ByVal Value As Short)
            mvarUltSit = Value
        End Set
    End Property

    Public WriteOnly Property BuscaBloco() As Boolean
        Set(ByVal Value As Boolean)
            mvarBuscaBloco = Value
        End Set
    End Property

    Public WriteOnly Property TotalSet() As Boolean
        Set(ByVal Value As Boolean)
            mvarTotalSet = Value
        End Set
    End Property

    Public WriteOnly Property OrdemSet() As Short
        Set(ByVal Value As Short)
            mvarOrdemSet = Value
        End Set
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

    Public Property NomeReduzido() As String
        Get
            ' Returns CStr of the stored Short, so an unset value reads back as "0".
            NomeReduzido = CStr(mpesNomeReduz)
        End Get
        Set(ByVal Value As String)
            ' CShort converts the text, so text that is not a whole number within Short range
            ' raises a conversion error in the caller.
            mpesNomeReduz = CShort(Value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds the block query for list screens, opens it with at most pTamBloco rows, and loads the
    ''' first row. pModo picks the filter: 0 starts from pArg, 2 matches a CPF, 3 matches a
    ''' selection process, and any other value does a LIKE on the full name, or on the reduced name
    ''' when pReduz is non-zero.
    ''' </summary>
    Sub MontaSetMat(ByVal pTamBloco As Short, ByVal pArg As String, _
                         ByVal pModo As Short, Optional ByVal pReduz As Short = 0)
        On Error GoTo L0

        Dim i As Short
        Dim strSQL As String
        Dim strSQLGerado As String
        Dim strNomeExtenso As String
        Dim strCandFunc As String
        Dim strCandFuncCampos As String

        strSQL = ""
        strSQLGerado = ""
        strNomeExtenso = ""

        ' The previous result set is dropped, so a failed build leaves no earlier rows for
        ' LeProximo to read.
        mvarDset = Nothing
        mvarDset = New Recordset

        ' Employees (Candidato other than 1) join PESSOA_FUNC and PESSOA_FIS_FUNC and add the
        ' lotação column that sMoveDados reads. Candidates join PESSOA_CANDIDATO, and only in mode
        ' 3.
        If mmteCandidato <> 1 Then
            strCandFunc = ",PESSOA_FUNC PFU,PESSOA_FIS_FUNC PFF"
            strCandFuncCampos = ",PFU.pfuCodLotacao"
        Else
            strCandFunc = ""
            strCandFuncCampos = ""
            If pModo = 3 Then
                strCandFunc = ",PESSOA_CANDIDATO PCA"
            End If
        End If

        ' Text values are written inside $[...] and numbers after %. oSql.CR_Traduz converts this
        ' notation before the query is opened.
        strSQL = "SELECT ME.*,PES.pesTipoPessoa,TP.tppDenominacao" & strCandFuncCampos
        strSQL = strSQL & " FROM MATRICULA_EXTERNA ME,PESSOA_PESS PES,TIPO_PESSOA TP" & strCandFunc
        ' Mode 2 needs PESSOA_FISICA for the CPF column used in the mode-2 condition further down.
        If pModo = 2 Then
            strSQL = strSQL & ",PESSOA_FISICA PFI"
        End If
        strSQL = strSQL & " WHERE ME.mteCodPessoa=PES.pesCodPessoa"
        If pModo = 2 Then
            strSQL = strSQL & " AND ME.mteCodPessoa=PFI.pfiCodPessoa"
        End If
        If mmteCandidato = 1 And pModo = 3 Then
            strSQL = strSQL & " AND ME.mteCodPessoa=PCA.pcaCodPessoa"
        End If
        If mmteCandidato <> 1 Then
            strSQL = strSQL & " AND ME.mteCodPessoa=PFU.pfuCodPEssoa"
            strSQL = strSQL & " AND ME.mteCodPessoa=PFF.pffCodPessoa"
        End If
        strSQL = strSQL & " AND PES.pesTipoPessoa=TP.tppCodTipoPessoa"
        If mpesTipoPessoa <> "" Then
            strSQL = strSQL & " AND PES.pesTipoPessoa=$[" & mpesTipoPessoa & "]"
        End If
        strSQL = strSQL & " AND ME.mteCodEmpresa =$[" & mmteCodEmpresa & "]"
        If mmteNroFilial > 0 Then
            strSQL = strSQL & " AND ME.mteNroFilial =%" & CStr(mmteNroFilial)
        End If
        ' The candidate flag is always filtered, so one search never mixes candidates and
        ' employees.
        strSQL = strSQL & " AND ME.mteCandidato =% " & CStr(mmteCandidato)
        If mvarFixTipoFisJur > 0 Then
            strSQL = strSQL & " AND TP.tppTipoFisJur =%" & CStr(mvarFixTipoFisJur)
        End If
        If mvarFixTipoCadastro > 0 Then
            strSQL = strSQL & " AND TP.tppPesFisCadastro =%" & CStr(mvarFixTipoCadastro)
        End If
        ' The situation, cargo, lotação and date filters exist only for employees, because their
        ' columns live in tables joined only for employees.
        If mmteCandidato <> 1 Then
            If mvarUltSit = 0 Then
                strSQL = strSQL & " AND ME.mteUltSituacao <>$[3]"
            ElseIf mvarUltSit = 1 Then
                strSQL = strSQL & " AND ME.mteUltSituacao =$[3]"
            End If
            If mvarCodCargo <> "" Then
                strSQL = strSQL & " AND PFF.pffCodCargo=$[" & mvarCodCargo & "]"
            End If
            If mvarCodLotacao <> "" Then
                strSQL = strSQL & " AND PFU.pfuCodLotacao=$[" & mvarCodLotacao & "]"
            End If
            ' Each date condition is written as column, operator, @ and value. For example, with
            ' RelDtAdm set to ">=" the text reads "PFU.pfuDtInicioContrato >= @" followed by the
            ' admission date.
            If (mvarRelDtAdm <> "") And (mvarDtAdmissao <> "") Then
                strSQL = strSQL & " AND PFU.pfuDtInicioContrato " & mvarRelDtAdm & " @" & mvarDtAdmissao
            End If
            If (mvarRelDtDem <> "") And (mvarDtDemissao <> "") Then
                strSQL = strSQL & " AND PFF.pffDtRescisao " & mvarRelDtDem & " @" & mvarDtDemissao
            End If
        End If

        ' Mode 0 pages forward. With number order an empty pArg starts at 1, giving
        ' "mteNroMatrExterno >= %1". With name order an empty pArg starts from a 25-character
        ' value built by String6, and a given pArg is upper-cased to compare with
        ' UPPER(mteNomeExtenso).
        If pModo = 0 Then
            If mvarOrdemSet = 0 Then
                If pArg = "" Then pArg = 1
                strSQL = strSQL & " AND ME.mteNroMatrExterno >= %" & pArg
            Else
                If pArg = "" Then
                    strNomeExtenso = String6(25, "A")
                Else
                    strNomeExtenso = UCase(pArg)
                End If
                strSQL = strSQL & " AND UPPER(ME.mteNomeExtenso) "
                strSQL = strSQL & " >= $[" & strNomeExtenso & "]"
            End If
        ElseIf pModo = 2 Then
            ' Forcing name order here changes the stored field, so a later mode-0 call on this
            ' instance also pages by name.
            mvarOrdemSet = 1
            strSQL = strSQL & " AND pfiCPFNumeroDigito "
            strSQL = strSQL & " = $[" & UCase(pArg) & "]"
        ElseIf pModo = 3 Then
            mvarOrdemSet = 1
            strSQL = strSQL & " AND pcaCodProcSeletivo =$[" & pArg & "]"
            ' Only candidates with an approved admission date are returned for the selection
            ' process.
            strSQL = strSQL & " AND pcaDataAdmAprovada Is Not Null"
        Else
            mvarOrdemSet = 1
            If pReduz = 0 Then
                strSQL = strSQL & " AND UPPER(ME.mteNomeExtenso) "
                ' pArg is used as the LIKE pattern exactly as given, so the caller must supply any
                ' wildcards.
                strSQL = strSQL & " like $[" & UCase(pArg) & "]"
            Else
                strSQL = strSQL & " AND UPPER(PES.pesNomeReduzido) "
                strSQL = strSQL & " like $[" & UCase(pArg) & "]"
            End If
        End If

        ' The extra restriction is added only for employees, in the same way as the situation
        ' filters above.
        If mmteCandidato <> 1 Then
            strSQL = strSQL & mvarStrRestricao
        End If

        ' Adds an OR group over the global TPP array, opening the parenthesis at index 0 and
        ' closing it at the last index. With types X and Y the text is " AND (pesTipoPessoa = $[X]
        ' OR pesTipoPessoa = $[Y])"; a single entry yields one condition that opens and closes on
        ' the same line.
        For i = 0 To UBound6(TPP, 1)
            If i = 0 Then
                If i = UBound6(TPP, 1) Then
                    strSQL = strSQL & " AND (pesTipoPessoa = $[" & TPP(i).Tipo & "])"
                Else
                    strSQL = strSQL & " AND (pesTipoPessoa = $[" & TPP(i).Tipo & "]"
                End If
            Else
                If i = UBound6(TPP, 1) Then
                    strSQL = strSQL & " OR pesTipoPessoa = $[" & TPP(i).Tipo & "])"
                Else
                    strSQL = strSQL & " OR pesTipoPessoa = $[" & TPP(i).Tipo & "]"
                End If
            End If
        Next i

        ' The sort key matches the mode-0 filter (name when OrdemSet is 1, registration number
        ' otherwise), with person type second. This lets a later mode-0 call resume from the last
        ' number or name read.
        If mvarOrdemSet = 1 Then
            strSQL = strSQL & " ORDER BY ME.mteNomeExtenso ASC, PES.pesTipoPessoa ASC"
        Else
            strSQL = strSQL & " ORDER BY ME.mteNroMatrExterno ASC, PES.pesTipoPessoa ASC"
        End If

        With oSql
            ' A translation failure is reported as error 1019 with the translator's message and
            ' type crOutro, and nothing is opened.
            If .CR_Traduz(strSQL, False) = True Then
                strSQLGerado = .CR_SQLGerado
            Else
                mvarCodErro = 1019
                mvarMsgErro = .CR_MsgErro
                mvarTipoErro = crEnumTipoErro.crOutro
                mvarRetorno = 2
                Exit Sub
            End If
        End With

        With mvarDset
            ' MaxRecords caps the block at pTamBloco rows. The forward-only cursor means LeProximo
            ' can only move ahead.
            .MaxRecords = pTamBloco
            .Open(strSQLGerado, goConexao, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdText)

            ' An empty result gives Retorno 1; otherwise sMoveDados copies the first row and sets
            ' Retorno 0.
            If .EOF Then
                mvarRetorno = 1
            Else
                sMoveDados()
            End If
        End With

        Exit Sub
L0:
        ' Any runtime error ends here with the VB error number and description, and Retorno set to
        ' 2.
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crVB
        mvarRetorno = 2

    End Sub

    ''' <summary>
    ''' Fetches registration pNroMatr under the current company, branch, type, candidate and
    ''' situation filters, and loads the first matching row. Unlike MontaSetMat it does not apply
    ''' the cargo, lotação, date, FixTipo or TPP filters, and it always sorts by name.
    ''' </summary>
    Sub MontaSetInd(ByVal pNroMatr As Integer)
        On Error GoTo L0

        Dim strSQL As String
        Dim strCandFunc As String
        Dim strCandFuncCampos As String

        strSQL = ""

        mvarDset = Nothing
        mvarDset = New Recordset

        ' Only PESSOA_FUNC is joined for employees, which is enough for the lotação column that
        ' sMoveDados reads.
        If mmteCandidato <> 1 Then
            strCandFunc = ",PESSOA_FUNC PFU"
            strCandFuncCampos = ",PFU.pfuCodLotacao"
        Else
            strCandFunc = ""
            strCandFuncCampos = ""
        End If

        strSQL = "SELECT ME.*,PES.pesTipoPessoa,TP.tppDenominacao" & strCandFuncCampos
        strSQL = strSQL & " FROM MATRICULA_EXTERNA ME,PESSOA_PESS PES" & strCandFunc
        strSQL = strSQL & " ,TIPO_PESSOA TP"

        strSQL = strSQL & " WHERE ME.mteCodPessoa=PES.pesCodPessoa"
        If mmteCandidato <> 1 Then
            strSQL = strSQL & " AND ME.mteCodPessoa=PFU.pfuCodPessoa"
        End If
        strSQL = strSQL & " AND PES.pesTipoPessoa=TP.tppCodTipoPessoa"
        If mpesTipoPessoa <> "" Then
            strSQL = strSQL & " AND PES.pesTipoPessoa=$[" & mpesTipoPessoa & "]"
        End If
        strSQL = strSQL & " AND ME.mteCodEmpresa =$[" & mmteCodEmpresa & "]"
        If mmteNroFilial > 0 Then
            strSQL = strSQL & " AND ME.mteNroFilial =%" & CStr(mmteNroFilial)
        End If
        strSQL = strSQL & " AND ME.mteCandidato =% " & CStr(mmteCandidato)
        If mmteCandidato <> 1 Then
            If mvarUltSit = 0 Then
                strSQL = strSQL & " AND ME.mteUltSituacao <>$[3]"
            ElseIf mvarUltSit = 1 Then
                strSQL = strSQL & " AND ME.mteUltSituacao =$[3]"
            End If
            ' The restriction text is appended only for employees, in the same branch as the
            ' situation filter.
            strSQL = strSQL & mvarStrRestricao
        End If

        strSQL = strSQL & " AND ME.mteNroMatrExterno = %" & CStr(pNroMatr)
        strSQL = strSQL & " ORDER BY ME.mteNomeExtenso ASC, PES.pesTipoPessoa ASC"

        With oSql
            If .CR_Traduz(strSQL, False) = True Then
                ' Executed on the instance connection with no block limit, unlike MontaSetMat.
                mvarDset = mvarCn.Execute(.CR_SQLGerado, , 0)
            Else
                mvarCodErro = 1019
                mvarMsgErro = .CR_MsgErro
                mvarTipoErro = crEnumTipoErro.crOutro
                mvarRetorno = 2
                Exit Sub
            End If
        End With

        If mvarDset.EOF Then
            mvarRetorno = 1
        Else
            sMoveDados()
        End If

        Exit Sub
L0:
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crVB
        mvarRetorno = 2

    End Sub

    ''' <summary>
    ''' Loads the registrations of the person in CodPessoa, filtered only by that code. Company,
    ''' branch, candidate flag and situation are not applied, so rows from any company can come
    ''' back. The candidate flag still decides whether PESSOA_FUNC is joined.
    ''' </summary>
    Sub BuscaPessoa()
        On Error GoTo L1

        Dim strSQL As String

        Dim strCandFunc As String
        Dim strCandFuncCampos As String

        strSQL = ""

        mvarDset = Nothing
        mvarDset = New Recordset

        If mmteCandidato <> 1 Then
            strCandFunc = ",PESSOA_FUNC PFU"
            strCandFuncCampos = ",PFU.pfuCodLotacao"
        Else
            strCandFunc = ""
            strCandFuncCampos = ""
        End If

        strSQL = "SELECT ME.*,PES.pesTipoPessoa,TP.tppDenominacao" & strCandFuncCampos
        strSQL = strSQL & " FROM MATRICULA_EXTERNA ME,PESSOA_PESS PES" & strCandFunc
        strSQL = strSQL & ",TIPO_PESSOA TP"
        strSQL = strSQL & " WHERE ME.mteCodPessoa=PES.pesCodPessoa"
        If mmteCandidato <> 1 Then
            strSQL = strSQL & " AND ME.mteCodPessoa=PFU.pfuCodPessoa"
        End If
        strSQL = strSQL & " AND PES.pesTipoPessoa=TP.tppCodTipoPessoa"
        strSQL = strSQL & " AND ME.mteCodPessoa =%" & CStr(mmteCodPessoa)

        With oSql
            If .CR_Traduz(strSQL, False) = True Then
                mvarDset = mvarCn.Execute(.CR_SQLGerado, , 0)
            Else
                mvarCodErro = 1019
                mvarMsgErro = .CR_MsgErro
                mvarTipoErro = crEnumTipoErro.crOutro
                mvarRetorno = 2
                Exit Sub
            End If
        End With

        If mvarDset.EOF Then
            mvarRetorno = 1
        Else
            sMoveDados()
        End If

' Normal exit label. The error handler resumes here, so the error fields it set are kept when the
' routine returns.
L0:
        Exit Sub
L1:
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crVB
        mvarRetorno = 2
        Resume L0

    End Sub

    ''' <summary>
    ''' Counts and then loads the rows of registration NroMatrExterno in the current company and
    ''' candidate group, and returns the count. A result of 0 means either nothing matched or an
    ''' error occurred; Retorno tells which.
    ''' </summary>
    Function BuscaMatricula() As Integer
        On Error GoTo L0

        Dim strSQL As String

        Dim strSQLSelect As String
        Dim strSQLSoma As String
        Dim iPosProxVirg As Short
        Dim iPosVirg As Short
        Dim J As Short
        Dim strTpPessFolha() As String
        Dim K As Short
        Dim strCandFunc As String
        Dim strCandFuncCampos As String
        Dim lngTotal As Integer

        lngTotal = 0
        strSQL = ""
        strSQLSelect = ""
        BuscaMatricula = 0

        mvarDset = Nothing

        If mmteCandidato <> 1 Then
            strCandFunc = ",PESSOA_FUNC PFU"
            strCandFuncCampos = ",PFU.pfuCodLotacao"
        Else
            strCandFunc = ""
            strCandFuncCampos = ""
        End If

        ' FROM and WHERE are built once without a select list, so the count query and the row
        ' query apply identical filters.
        strSQL = strSQL & " FROM MATRICULA_EXTERNA ME,PESSOA_PESS PES" & strCandFunc
        strSQL = strSQL & " ,TIPO_PESSOA TP"
        strSQL = strSQL & " WHERE ME.mteCodPessoa=PES.pesCodPessoa"
        If mmteCandidato <> 1 Then
            strSQL = strSQL & " AND ME.mteCodPessoa=PFU.pfuCodPessoa"
        End If
        strSQL = strSQL & " AND PES.pesTipoPessoa=TP.tppCodTipoPessoa"
        ' The closing bracket of the company literal is written at the start of the next line,
        ' together with the candidate condition.
        strSQL = strSQL & " AND ME.mteCodEmpresa =$[" & mmteCodEmpresa
        strSQL = strSQL & "] AND ME.mteCandidato=%" & CStr(mmteCandidato)
        strSQL = strSQL & " AND ME.mteNroMatrExterno =%" & CStr(mmteNroMatrExterno)
        ' The branch and person-type filters apply only when SelecaoCarregada is true; the FixTipo
        ' filters below apply regardless.
        If (SelecaoCarregada) And mmteNroFilial > 0 Then
            strSQL = strSQL & " AND ME.mteNroFilial =%" & CStr(mmteNroFilial)
        End If
        If (SelecaoCarregada) And mpesTipoPessoa <> "" Then
            strSQL = strSQL & " AND PES.pesTipoPessoa=$[" & mpesTipoPessoa & "]"
        End If
        If mvarFixTipoFisJur > 0 Then
            strSQL = strSQL & " AND TP.tppTipoFisJur =%" & CStr(mvarFixTipoFisJur)
        End If
        If mvarFixTipoCadastro > 0 Then
            strSQL = strSQL & " AND TP.tppPesFisCadastro =%" & CStr(mvarFixTipoCadastro)
        End If
        If mmteCandidato <> 1 Then
            If mvarUltSit = 0 Then
                strSQL = strSQL & " AND ME.mteUltSituacao <>$[3]"
            ElseIf mvarUltSit = 1 Then
                strSQL = strSQL & " AND ME.mteUltSituacao =$[3]"
            End If
            strSQL = strSQL & mvarStrRestricao
        End If

        For J = 0 To UBound6(TPP, 1)
            If J = 0 Then
                If J = UBound6(TPP, 1) Then
                    strSQL = strSQL & " AND (pesTipoPessoa = $[" & TPP(J).Tipo & "])"
                Else
                    strSQL = strSQL & " AND (pesTipoPessoa = $[" & TPP(J).Tipo & "]"
                End If
            Else
                If J = UBound6(TPP, 1) Then
                    strSQL = strSQL & " OR pesTipoPessoa = $[" & TPP(J).Tipo & "])"
                Else
                    strSQL = strSQL & " OR pesTipoPessoa = $[" & TPP(J).Tipo & "]"
                End If
            End If
        Next J

        ' Splits the comma-separated TpPessVincFolha into strTpPessFolha starting at index 1;
        ' index 0 stays unused. For "A,B,C" the loop stores A and B, exits when no further comma
        ' is found, and the tail after the last comma, C, goes to index 3.
        If Trim(TpPessVincFolha) <> "" Then
            K = 0
            iPosVirg = 1
            Do
                K = K + 1
                iPosProxVirg = InStr(iPosVirg, TpPessVincFolha, ",")
                If iPosProxVirg = 0 Then
                    Exit Do
                End If
                ' ReDim Preserve grows the array by one slot for each comma found and keeps the
                ' entries already stored.
                ReDim Preserve strTpPessFolha(K)
                strTpPessFolha(K) = Mid(TpPessVincFolha, iPosVirg, iPosProxVirg - iPosVirg)
                iPosVirg = iPosProxVirg + 1
            Loop

            ReDim Preserve strTpPessFolha(K)
            ' With no comma at all, K stays 1 and the whole string becomes the only entry; for
            ' example, "A" gives strTpPessFolha(1) = "A".
            If K = 1 Then
                strTpPessFolha(K) = Mid(TpPessVincFolha, 1)
            Else
                strTpPessFolha(K) = Mid(TpPessVincFolha, iPosVirg)
            End If

            ' Same OR-group pattern as the TPP loop, but starting at index 1, e.g. " AND
            ' (pesTipoPessoa = $[A] OR pesTipoPessoa = $[B] OR pesTipoPessoa = $[C])". It is ANDed
            ' with the TPP group, so a row's type must appear in both lists.
            For J = 1 To UBound6(strTpPessFolha, 1)
                If J = 1 Then
                    If J = UBound6(strTpPessFolha, 1) Then
                        strSQL = strSQL & " AND (pesTipoPessoa = $[" & strTpPessFolha(J) & "])"
                    Else
                        strSQL = strSQL & " AND (pesTipoPessoa = $[" & strTpPessFolha(J) & "]"
                    End If
                Else
                    If J = UBound6(strTpPessFolha, 1) Then
                        strSQL = strSQL & " OR pesTipoPessoa = $[" & strTpPessFolha(J) & "])"
                    Else
                        strSQL = strSQL & " OR pesTipoPessoa = $[" & strTpPessFolha(J) & "]"
                    End If
                End If
            Next J
        End If

        ' The count is aliased C and read back by that name from the single row returned.
        strSQLSelect = "SELECT COUNT(ME.mteNroMatrExterno) AS C "
        strSQLSoma = strSQLSelect & strSQL

        With oSql
            If .CR_Traduz(strSQLSoma, False) = True Then
                mvarDset = mvarCn.Execute(.CR_SQLGerado, , 0)
            Else
                mvarCodErro = 1019
                mvarMsgErro = .CR_MsgErro
                mvarTipoErro = crEnumTipoErro.crOutro
                mvarRetorno = 2
                Exit Function
            End If
        End With

        lngTotal = mvarDset("c").Value
        ' A zero count stops here with Retorno 1 and the function result still 0, and the row
        ' query is skipped.
        If lngTotal = 0 Then
            mvarRetorno = 1
            Exit Function
        End If

        strSQLSelect = "SELECT ME.*,PES.pesTipoPessoa,TP.tppDenominacao" & strCandFuncCampos & strSQL
        ' Rows come ordered by branch, person type and name, so LeProximo walks them in that
        ' order.
        strSQLSelect = strSQLSelect & " ORDER BY ME.mteNroFilial ASC,PES.pesTipoPessoa ASC,ME.mteNomeExtenso ASC"


        With oSql
            If .CR_Traduz(strSQLSelect, False) = True Then
                mvarDset = mvarCn.Execute(.CR_SQLGerado, , 0)
            Else
                mvarCodErro = 1019
                mvarMsgErro = .CR_MsgErro
                mvarTipoErro = crEnumTipoErro.crOutro
                mvarRetorno = 2
                Exit Function
            End If
        End With

        If mvarDset.EOF Then
            mvarRetorno = 1
        Else
            sMoveDados()
        End If

        ' Set only after both queries succeed; the error paths leave the initial 0.
        BuscaMatricula = lngTotal

        Exit Function

L0:
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crVB
        mvarRetorno = 2

    End Function

    ''' <summary>
    ''' Copies the current row of mvarDset into the property fields and sets Retorno to 0. Every
    ''' query method calls it after checking EOF, and so does LeProximo.
    ''' </summary>
    Private Sub sMoveDados()
        On Error GoTo L0

        mmteCodEmpresa = mvarDset("mteCodEmpresa").Value
        mmteNroFilialChave = mvarDset("mteNroFilialChave").Value
        mmteCodAgrupMatr = mvarDset("mteCodAgrupMatr").Value
        mmteCandidato = mvarDset("mteCandidato").Value
        mmteNroMatrExterno = mvarDset("mteNroMatrExterno").Value
        mmteCodPessoa = mvarDset("mteCodPessoa").Value
        ' Concatenating with "" turns a null column into an empty string. The columns assigned
        ' directly above get no such handling, so a null in one of them raises an error that the
        ' handler turns into Retorno 2.
        mmteNomeExtenso = "" & mvarDset("mteNomeExtenso").Value
        mmteNroFilial = mvarDset("mteNroFilial").Value
        mmteUltSituacao = "" & mvarDset("mteUltSituacao").Value

        mtppDenominacao = mvarDset("tppDenominacao").Value
        mpesTipoPessoa = mvarDset("pesTipoPessoa").Value

        ' mmteCandidato has just been reloaded from the row, so the row's own flag decides whether
        ' pfuCodLotacao, which is selected only for employees, is read.
        If mmteCandidato <> 1 Then
            mvarCodLotacao = "" & mvarDset("pfuCodLotacao").Value
        Else
            mvarCodLotacao = ""
        End If

        mmteReserva = ""
        ' Reserva defaults to an empty string when the column is null and is trimmed otherwise.
        If Not IsDBNull(mvarDset("mteReserva").Value) Then
            mmteReserva = Trim(mvarDset("mteReserva").Value) & ""
        End If

        ' Reached only when every column was copied; an error jumps past this line and leaves
        ' Retorno at 2.
        mvarRetorno = 0

        Exit Sub

L0:
        mvarCodErro = Err.Number
        mvarMsgErro = Err.Description
        mvarTipoErro = crEnumTipoErro.crVB
        mvarRetorno = 2
    End Sub

    ''' <summary>
    ''' Moves to the next row of the last result set and loads it. Retorno becomes 0 for a loaded
    ''' row, 1 at the end or when no set exists, and 2 if MoveNext fails.
    ''' </summary>
    Sub LeProximo()
        ' Resume Next lets the Err check after MoveNext catch a failure inline instead of jumping
        ' to a label.
        On Error Resume Next

        If mvarDset Is Nothing Then
            mvarRetorno = 1
            Exit Sub
        End If

        mvarDset.MoveNext()
        If Err.Number <> 0 Then
            mvarCodErro = Err.Number
            mvarMsgErro = Err.Description
            mvarTipoErro = crEnumTipoErro.crVB
            mvarRetorno = 2
        ElseIf mvarDset.EOF Then
            mvarRetorno = 1
        Else
            ' Errors inside sMoveDados are caught by its own handler, which sets Retorno to 2.
            sMoveDados()
        End If
    End Sub

    Private Sub Class_Initialize_VB6()
    End Sub

    ''' <summary>
    ''' Closes the result set if one exists; Resume Next suppresses errors such as closing a set
    ''' that was never opened.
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

        ' Every instance uses the application's global connection and database class value.
        mvarCn = goConexao
        mvarDset = New Recordset
        mvarDBClasse = giDBClasse
        mvarTotalSet = True
        mvarBuscaBloco = False
        mvarMsgErro = ""
        mvarCodCargo = ""
        mvarCodLotacao = ""
        mvarRelDtAdm = ""
        mvarRelDtDem = ""
        mvarStrRestricao = ""
        'M A T R I C U L A
        mmteCodEmpresa = ""
        mmteCodAgrupMatr = ""
        mmteNomeExtenso = ""
        mmteUltSituacao = ""
        mmteReserva = ""
        'P E S S O A   P E S S
        mpesTipoPessoa = ""
        'T I P O  P E S S O A
        mtppDenominacao = ""
        'OUTRAS
        Class_Initialize_VB6()

    End Sub

    ''' <summary>
    ''' Runs the close logic and suppresses finalization; the result set is closed only through this
    ''' call.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Runs the terminate logic whatever the value of disposing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub

End Class
