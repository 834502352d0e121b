-- Tables and columns that the library's SQL reads or filters on (PostgreSQL).
-- Numbers read into Short are smallint, into Integer integer; codes and names are varchar; dates
-- are date. Identifiers are unquoted, so PostgreSQL keeps them in lower case.

CREATE TABLE MATRICULA_EXTERNA (
    mteCodEmpresa       varchar,
    mteNroFilialChave   smallint,
    mteCodAgrupMatr     varchar,
    mteCandidato        smallint,
    mteNroMatrExterno   integer,
    mteCodPessoa        integer,
    mteNomeExtenso      varchar,
    mteNroFilial        smallint,
    mteUltSituacao      varchar,
    mteReserva          varchar
);

CREATE TABLE PESSOA_PESS (
    pesCodPessoa        integer,
    pesTipoPessoa       varchar,
    pesNomeReduzido     varchar
);

CREATE TABLE TIPO_PESSOA (
    tppCodTipoPessoa    varchar,
    tppDenominacao      varchar,
    tppTipoFisJur       smallint,
    tppPesFisCadastro   smallint,
    tppCodAgrupMatr     varchar
);

CREATE TABLE PESSOA_FUNC (
    pfuCodPessoa        integer,
    pfuCodLotacao       varchar,
    pfuDtInicioContrato date
);

CREATE TABLE PESSOA_FIS_FUNC (
    pffCodPessoa        integer,
    pffCodCargo         varchar,
    pffDtRescisao       date
);

CREATE TABLE PESSOA_FISICA (
    pfiCodPessoa        integer,
    pfiCPFNumeroDigito  varchar
);

CREATE TABLE PESSOA_CANDIDATO (
    pcaCodPessoa        integer,
    pcaCodProcSeletivo  varchar,
    pcaDataAdmAprovada  date
);

CREATE TABLE PARAMETRO_GLOBAL (
    parGloNroSequencial smallint,
    parGloConteudoParam varchar
);

CREATE TABLE PARAMETRO_EMPRESA (
    parEmpCodEmpresa    varchar,
    parEmpNroSequencial smallint,
    parEmpConteudoParam varchar
);

CREATE TABLE SIS_USUARIO_PERFIL (
    CodUsuario          varchar,
    CodPerfil           varchar
);

CREATE TABLE SIS_PERFIL_TIPOPESSOA (
    CodPerfil           varchar,
    CodTipoPessoa       varchar
);

CREATE TABLE SIS_PERFIL_LOTACAO (
    CodPerfil           varchar,
    CodEmpresa          varchar,
    NroFilial           smallint,
    CodLotacao          varchar
);

CREATE TABLE LOTACAO (
    lotCodEmpresa       varchar,
    lotCodLotacao       varchar,
    lotDenominacao      varchar,
    lotHabilitado       smallint
);

CREATE TABLE EMPRESA_DESCRITOR (
    dcrCodEmpresa       varchar,
    dcrCodEmpCargo      varchar,
    dcrCodEmpLotac      varchar
);

CREATE TABLE CES_CARGO (
    CodEmpresa          varchar,
    CodCargo            varchar,
    Denominacao         varchar,
    Habilitado          smallint
);

CREATE TABLE RES_PROC_SELETIVO (
    pslCodEmpresa       varchar,
    pslCodProcSeletivo  varchar,
    pslDenominacao      varchar,
    pslStatus           smallint
);

CREATE TABLE FILIAL (
    filCodEmpresa       varchar,
    filNroFilial        smallint,
    filNome             varchar
);
