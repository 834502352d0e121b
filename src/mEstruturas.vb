''' <summary>
''' Plain data shapes and enumerations used by the selection classes; TD_TpPessoa has fields
''' matching the person-type columns oTipoPessoa reads from TIPO_PESSOA, plus ArgInicial and
''' ArgFinal.
''' </summary>
Public Structure TD_Filial
    Public numero As Short
    Public Nome As String
End Structure

Public Structure TD_TpPessoa
    Public Tipo As String
    Public Denom As String
    Public FisJur As Short
    Public Cadastro As Short
    Public CodAgrup As String
    Public ArgInicial As String
    Public ArgFinal As String
End Structure

''' <summary>
''' Every enum here starts at 0, so a field of one of these types that was never assigned reads as
''' its cr0 member.
''' </summary>
<VBLibrary.VB6Object("SolvaVia.crEnumUltimaSituacao")>
Public Enum crEnumUltimaSituacao As Integer
    cr0UltSitSoAtivos = 0
    cr1UltSitSoDemitidos = 1
    cr2UltSitAmbos = 2
End Enum

<VBLibrary.VB6Object("SolvaVia.crEnumEspacoEndMatricula")>
Public Enum crEnumEspacoEndMatricula As Integer
    cr0EEMPorEmpresa = 0
    cr1EEMPorFilial = 1
End Enum

<VBLibrary.VB6Object("SolvaVia.crEnumTipoPessoa")>
Public Enum crEnumTipoPessoa As Integer
    cr0PessoaTodas = 0
    cr1PessoaFisica = 1
    cr2PessoaJuridica = 2
End Enum

<VBLibrary.VB6Object("SolvaVia.crEnumTipoCadastro")>
Public Enum crEnumTipoCadastro As Integer
    cr0CadastroTodos = 0
    cr1CadastroNormal = 1
    cr2CadastroReduzido = 2
End Enum
