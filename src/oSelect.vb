''' <summary>
''' Holds the state of one person selection as plain properties: the chosen person, the person type
''' and its grouping, the filial, user and restriction settings, PL return values, fixed filter
''' enums and the last error. No method here queries or validates anything, and each setter stores
''' exactly what it receives except PLDescricao, which trims. The constructor sets every String
''' field to an empty string, while numbers start at 0, Booleans at False and enums at their cr0
''' member.
''' </summary>
Friend Class oSelect

    ' *********************************************************
    ' Matrícula correspondente (quando Classe <> 0
    ' *********************************************************
    Private mCodPessoa      As Integer
    Private mNroMatricula   As Integer
    Private mNomePessoa     As String
        
    Private mFilialNro      As Short
    ''' <summary>
    ''' Free text, unlike ModoSituacao, which is typed to the three crEnumUltimaSituacao values;
    ''' nothing in this class ties the two together.
    ''' </summary>
    Private mUltimaSituacao As String
    Private mTpPessoaCodigo As String
    Private mTpPessoaDenom  As String
    ''' <summary>
    ''' These two Short fields take the same form as oTipoPessoa's PesFisCadastro and TipoFisJur
    ''' values.
    ''' </summary>
    Private mTpPessoaCad    As Short
    Private mTpPessoaFis    As Short
    Private mCodAgrupMatr   As String
    Private mCodEmpresa     As String
    Private mCandidato      As Short
    ''' <summary>
    ''' Not assigned in the constructor, so it reads cr0EEMPorEmpresa until EEM is set.
    ''' </summary>
    Private mEspacoMatricula As crEnumEspacoEndMatricula
    
    Private mOrdemDefault   As Short
    ''' <summary>
    ''' TipoPessoaDefault holds a code and TipoPessoaDefaultIdx a Short index; nothing in this class
    ''' keeps the two in step, so a caller changing one must update the other itself.
    ''' </summary>
    Private mTpPessDefault  As String
    Private mIdxTpPessoaDef As Short
    
    ''' <summary>
    ''' Both read False until a caller sets them.
    ''' </summary>
    Private mPermiteSelecao     As Boolean
    Private mPermitePesqIndiv   As Boolean
    
    
    ''' <summary>
    ''' Starts at cr0UltSitSoAtivos because the constructor leaves it unassigned.
    ''' </summary>
    Private mModoSituacao   As crEnumUltimaSituacao
    
    Private mUsrID          As String
    ''' <summary>
    ''' Same Short form as oTipoPessoa's Supervisor and TipoRestricao, where Supervisor 0 or
    ''' TipoRestricao below 2 means the person-type query skips the profile join.
    ''' </summary>
    Private mUsrSupervisor  As Short
    Private mUsrRestricao   As Short
    
    
    Private mPLCodRetorno   As String
    Private mPLDescricao    As String
    ''' <summary>
    ''' Starts at 0 until PLModoOperacao is written.
    ''' </summary>
    Private mPLModoOperacao As Short
    
    ''' <summary>
    ''' Start at cr0CadastroTodos and cr0PessoaTodas until the Fix properties are set.
    ''' </summary>
    Private mFixTipoCadastro    As crEnumTipoCadastro
    Private mFixTipoPessoa      As crEnumTipoPessoa
    
    Private mStrRestricao     As String
    
    Private mCodLotacao     As String
    Private mReserva        As String
    
    ' *********************************************************
    ' Controle de Erro
    ' *********************************************************
    
    Private mCodErro        As Integer
    ''' <summary>
    ''' The error fields are only stored here; nothing in this class raises or clears them, so they
    ''' keep whatever was last written until a caller overwrites them.
    ''' </summary>
    Private mMsgErro        As String
    Private mTipoErro       As CRLib80.crEnumTipoErro
    Private mRetorno        As Short
    
    ' *********************************************************
    ' Diversos
    ' *********************************************************
    
    Private mTelaAtiva      As Boolean                  ' Indica se a tela de seleção está ativa
    
    Private mNroFilialColab As Short                    ' ( Exemplo ) Número da Filial em curso
                                                        ' Pode ser útil em carregamentos de listas
                                                        ' por filial.
                                                    
    
    Friend Property CodPessoa() As Integer
        Get
            Return mCodPessoa
        End Get
        Set(pCod As Integer)
            mCodPessoa = pCod
        End Set
    End Property
    
    Friend Property Matricula() As Integer
        Get
            Return mNroMatricula
        End Get
        Set(pCod As Integer)
            mNroMatricula = pCod
        End Set
    End Property
    
    Friend Property NomePessoa() As String
        Get
            Return mNomePessoa
        End Get
        Set(pStr As String)
            mNomePessoa = pStr
        End Set
    End Property
    
    Friend Property Reserva() As String
        Get
            Return mReserva
        End Get
        Set(pStr As String)
            mReserva = pStr
        End Set
    End Property
    
    Friend Property CodLotacao() As String
        Get
            Return mCodLotacao
        End Get
        Set(pStr As String)
            mCodLotacao = pStr
        End Set
    End Property
    
    Friend Property UltimaSituacao() As String
        Get
            Return mUltimaSituacao
        End Get
        Set(pStr As String)
            mUltimaSituacao = pStr
        End Set
    End Property
    
    Friend Property FilialNro() As Short
        Get
            Return mFilialNro
        End Get
        Set(pStr As Short)
            mFilialNro = pStr
        End Set
    End Property
    
    Friend Property NroFilialColab() As Short
        Get
            Return mNroFilialColab
        End Get
        Set(pStr As Short)
            mNroFilialColab = pStr
        End Set
    End Property
    
    Friend Property TipoPessoaCodigo() As String
        Get
            Return mTpPessoaCodigo
        End Get
        Set(pStr As String)
            mTpPessoaCodigo = pStr
        End Set
    End Property
    
    Friend Property TipoPessoaDenom() As String
        Get
            Return mTpPessoaDenom
        End Get
        Set(pStr As String)
            mTpPessoaDenom = pStr
        End Set
    End Property
    
    Friend Property TipoPessoaCadastro() As Short
        Get
            Return mTpPessoaCad
        End Get
        Set(pStr As Short)
            mTpPessoaCad = pStr
        End Set
    End Property
    
    Friend Property TipoPessoaFisJur() As Short
        Get
            Return mTpPessoaFis
        End Get
        Set(pStr As Short)
            mTpPessoaFis = pStr
        End Set
    End Property
    
    Friend Property CodAgrupMatricula() As String
        Get
            Return mCodAgrupMatr
        End Get
        Set(pStr As String)
            mCodAgrupMatr = pStr
        End Set
    End Property
    
    Friend Property CodigoEmpresa() As String
        Get
            Return mCodEmpresa
        End Get
        Set(pStr As String)
            mCodEmpresa = pStr
        End Set
    End Property
    
    Friend Property PLCodRetorno() As String
        Get
            Return mPLCodRetorno
        End Get
        Set(pStr As String)
            mPLCodRetorno = pStr
        End Set
    End Property
    
    Friend Property PLDescricao() As String
        Get
            Return mPLDescricao
        End Get
        Set(pStr As String)
            ' Only this setter normalises its input: "  Folha  " is stored and later returned as
            ' "Folha".
            mPLDescricao = Trim(pStr)
        End Set
    End Property
    
    Friend Property PLModoOperacao() As Short
        Get
            Return mPLModoOperacao
        End Get
        Set(pInd As Short)
            mPLModoOperacao = pInd
        End Set
    End Property
    
    Friend Property Candidato() As Short
        Get
            Return mCandidato
        End Get
        Set(pStr As Short)
            mCandidato = pStr
        End Set
    End Property
    
    ''' <summary>
    ''' Exposes mEspacoMatricula under the shorter name EEM; the value is one of the two
    ''' crEnumEspacoEndMatricula members.
    ''' </summary>
    Friend Property EEM() As crEnumEspacoEndMatricula
        Get
            Return mEspacoMatricula
        End Get
        Set(pStr As crEnumEspacoEndMatricula)
            mEspacoMatricula = pStr
        End Set
    End Property
    
    Friend Property OrdemDefault() As Short
        Get
            Return mOrdemDefault
        End Get
        Set(pStr As Short)
            mOrdemDefault = pStr
        End Set
    End Property
    
    Friend Property TipoPessoaDefault() As String
        Get
            Return mTpPessDefault
        End Get
        Set(pStr As String)
            mTpPessDefault = pStr
        End Set
    End Property
    
    Friend Property TipoPessoaDefaultIdx() As Short
        Get
            Return mIdxTpPessoaDef
        End Get
        Set(pStr As Short)
            mIdxTpPessoaDef = pStr
        End Set
    End Property
    
    Friend Property PermiteSelecao() As Boolean
        Get
            Return mPermiteSelecao
        End Get
        Set(pStr As Boolean)
            mPermiteSelecao = pStr
        End Set
    End Property
    
    Friend Property PermitePesqIndiv() As Boolean
        Get
            Return mPermitePesqIndiv
        End Get
        Set(pStr As Boolean)
            mPermitePesqIndiv = pStr
        End Set
    End Property
    
    Friend Property ModoSituacao() As crEnumUltimaSituacao
        Get
            Return mModoSituacao
        End Get
        Set(pStr As crEnumUltimaSituacao)
            mModoSituacao = pStr
        End Set
    End Property

    Friend Property UsrID() As String
        Get
            Return mUsrID
        End Get
        Set(pStr As String)
            mUsrID = pStr
        End Set
    End Property
    
    Friend Property UsrSupervisor() As Short
        Get
            Return mUsrSupervisor
        End Get
        Set(pStr As Short)
            mUsrSupervisor = pStr
        End Set
    End Property
    
    Friend Property UsrRestricao() As Short
        Get
            Return mUsrRestricao
        End Get
        Set(pStr As Short)
            mUsrRestricao = pStr
        End Set
    End Property
     
    Friend Property CodErro() As Integer
        Get
            Return mCodErro
        End Get
        Set(pInt As Integer)
            mCodErro = pInt
        End Set
    End Property

    Friend Property MsgErro() As String
        Get
            Return mMsgErro
        End Get
        Set(pStr As String)
            mMsgErro = pStr
        End Set
    End Property

    Friend Property TipoErro() As CRLib80.crEnumTipoErro
        Get
            Return mTipoErro
        End Get
        Set(pInt As CRLib80.crEnumTipoErro)
            mTipoErro = pInt
        End Set
    End Property

    Friend Property Retorno() As Short
        Get
            Return mRetorno
        End Get
        Set(pInt As Short)
            mRetorno = pInt
        End Set
    End Property

    Friend Property TelaAtiva() As Boolean
        Get
            Return mTelaAtiva
        End Get
        Set(pInt As Boolean)
            mTelaAtiva = pInt
        End Set
    End Property
    
    ' *********************************************************
    '
    ' Propriedades Fixas de Diversas Formas
    '
    ' *********************************************************
    
    Friend Property FixTipoCadastro() As crEnumTipoCadastro
        Get
            Return mFixTipoCadastro
        End Get
        Set(pInt As crEnumTipoCadastro)
            mFixTipoCadastro = pInt
        End Set
    End Property

    Friend Property FixTipoDePessoa() As crEnumTipoPessoa
        Get
            Return mFixTipoPessoa
        End Get
        Set(pInt As crEnumTipoPessoa)
            mFixTipoPessoa = pInt
        End Set
    End Property
    
    ''' <summary>
    ''' Declared Public rather than Friend like its neighbours, but because the class itself is
    ''' Friend it is still reachable only from inside the same assembly.
    ''' </summary>
    Public Property StringRestricao() As String
        Get
            Return mStrRestricao
        End Get
        Set(pInt As String)
            mStrRestricao = pInt
        End Set
    End Property
    
    ''' <summary>
    ''' Left alone, these String fields would be Nothing; setting each to "" means every String
    ''' getter returns an empty string before its first write. Value-type fields need no line here
    ''' because they already start at 0, False or the cr0 enum member.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        
        mNomePessoa = ""
        mUltimaSituacao = ""
        mTpPessoaCodigo = ""
        mTpPessoaDenom = ""
        mCodAgrupMatr = ""
        mCodEmpresa = ""
        
        mTpPessDefault = ""
        
        mUsrID = ""
        
        mPLCodRetorno = ""
        mPLDescricao = ""
        
        mStrRestricao = ""
        
        mCodLotacao = ""
        mReserva = ""
                
        mMsgErro = ""
        
    End Sub
End Class
