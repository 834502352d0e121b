''' <summary>
''' Reads person types from TIPO_PESSOA over the connection taken at construction and exposes one
''' row at a time through its properties. A caller sets UsrID, Supervisor, TipoRestricao and, as
''' filters, TipoFisJur and PesFisCadastro, calls MontaSet to open the cursor and load the first
''' row, then calls LeProximo until Retorno is no longer 0. Retorno 0 means a row is loaded, 1 no
''' more rows, 2 an error described by CodErro, MsgErro and TipoErro. GetParamGlobal,
''' GetParamEmpresa, GetCodAgrup and UnicoAgrupMatr run single lookups on their own local recordsets
''' and leave the cursor untouched.
''' </summary>
Friend Class oTipoPessoa
    Implements IDisposable

    ''' <summary>
    ''' Assigned once in New from goConexao; every query in the class runs on this connection.
    ''' </summary>
    Private mvarCn              As ADODB.Connection
    ''' <summary>
    ''' Opened by MontaSet and advanced by LeProximo; Nothing until MontaSet runs its query.
    ''' </summary>
    Private mvarDset            As ADODB.Recordset
    
    Private mvarDBClasse        As Short
    
    ''' <summary>
    ''' Written by MontaSet, sMoveDados and LeProximo only; the single-value lookup functions report
    ''' failure through the error fields and an empty result instead.
    ''' </summary>
    Private mvarRetorno         As Short
    Private mvarSetTotal        As Boolean
    Private mvarUsrID           As String
    Private mvarSupervisor      As Short
    Private mvarTipoRestricao   As Short
    
    ''' <summary>
    ''' Never reset on success, so after a successful call these still show the last failure
    ''' recorded by any method.
    ''' </summary>
    Private mvarCodErro         As Integer
    Private mvarMsgErro         As String
    Private mvarTipoErro        As CRLib80.crEnumTipoErro
    
    ''' <summary>
    ''' These fields double as the current row and as MontaSet's filter inputs: once a row is
    ''' loaded, TipoFisJur and PesFisCadastro hold that row's values, so calling MontaSet again
    ''' without resetting them filters by them.
    ''' </summary>
    Private mtppCodTipoPessoa           As String
    Private mtppDenominacao             As String
    Private mtppTipoFisJur              As Short
    Private mtppPesFisCadastro          As Short
    Private mtppCodAgrupMatr            As String
    
    ''' <summary>
    ''' Returns the content of the PARAMETRO_GLOBAL row numbered pNroParam, or "" when the row is
    ''' missing, its content is Null, CR_Traduz rejects the statement (CodErro 1019, TipoErro
    ''' cr1Interno) or the query raises (Err copied, cr0Sistema).
    ''' </summary>
    Public Function GetParamGlobal(pNroParam As Short) As String
      On Error GoTo Trata_Erro

Dim sSQL  As String
Dim RS    As ADODB.Recordset
    
    sSQL = "SELECT * FROM PARAMETRO_GLOBAL"
    GetParamGlobal = ""
    ' Numbers are written with a % prefix and text inside $[ ], and it is the CR_SQLGerado output
    ' of CR_Traduz, not sSQL itself, that gets executed.
    sSQL = sSQL & " WHERE parGloNroSequencial= %" & pNroParam
    With oSql
      If .CR_Traduz(sSQL, False) Then
          RS = mvarCn.Execute(.CR_SQLGerado, , 0)
      Else
        mvarCodErro = 1019
        mvarMsgErro = .CR_MsgErro
        mvarTipoErro = crEnumTipoErro.cr1Interno
        GoTo Saida
      End If
    End With
    If (Not RS.EOF) Then
        ' The Null check comes first so a Null column leaves the result at "" instead of being
        ' assigned to the String return value.
        If Not VBLibrary.VB6VariantMethods.IsNull6(RS.Fields("parGloConteudoParam").Value) Then
            GetParamGlobal = RS.Fields("parGloConteudoParam").Value
        End If
    End If
Saida:
      ' Every path ends here, including the Resume from Trata_Erro, so RS is released whether the
      ' query ran or not.
      RS = Nothing
      Exit Function
      
Trata_Erro:
      mvarCodErro = Err.Number
      mvarMsgErro = Err.Description
      mvarTipoErro = crEnumTipoErro.cr0Sistema
      GetParamGlobal = ""
      Resume Saida
  
    End Function

    ''' <summary>
    ''' Same pattern as GetParamGlobal, against PARAMETRO_EMPRESA for the company code in
    ''' PROP.CodigoEmpresa and the fixed sequence number 609.
    ''' </summary>
    Public Function GetParamEmpresa() As String
      On Error GoTo Trata_Erro

Dim sSQL  As String
Dim RS    As ADODB.Recordset
    
    sSQL = "SELECT * FROM PARAMETRO_EMPRESA"
    GetParamEmpresa = ""
    sSQL = sSQL & " WHERE parEmpCodEmpresa = $[" & PROP.CodigoEmpresa & "]"
    sSQL = sSQL & " AND parEmpNroSequencial= %609"
    With oSql
      If .CR_Traduz(sSQL, False) Then
          RS = mvarCn.Execute(.CR_SQLGerado, , 0)
      Else
        mvarCodErro = 1019
        mvarMsgErro = .CR_MsgErro
        mvarTipoErro = crEnumTipoErro.cr1Interno
        GoTo Saida
      End If
    End With
    If (Not RS.EOF) Then
        If Not VBLibrary.VB6VariantMethods.IsNull6(RS.Fields("parEmpConteudoParam").Value) Then
            GetParamEmpresa = RS.Fields("parEmpConteudoParam").Value
        End If
    End If
Saida:
      RS = Nothing
      Exit Function
      
Trata_Erro:
      mvarCodErro = Err.Number
      mvarMsgErro = Err.Description
      mvarTipoErro = crEnumTipoErro.cr0Sistema
      GetParamEmpresa = ""
      Resume Saida
  
    End Function

    Public Property CodTipoPessoa() As String
        Get
            Return mtppCodTipoPessoa
        End Get
        Set(pCod As String)
            mtppCodTipoPessoa = pCod
        End Set
    End Property

    Public Property Denominacao() As String
        Get
            Return mtppDenominacao
        End Get
        Set(pCod As String)
            mtppDenominacao = pCod
        End Set
    End Property

    Public Property TipoFisJur() As Short
        Get
            Return mtppTipoFisJur
        End Get
        Set(pCod As Short)
            mtppTipoFisJur = pCod
        End Set
    End Property

    Public Property PesFisCadastro() As Short
        Get
            Return mtppPesFisCadastro
        End Get
        Set(pCod As Short)
            mtppPesFisCadastro = pCod
        End Set
    End Property

    Public Property CodAgrupMatr() As String
        Get
            Return mtppCodAgrupMatr
        End Get
        Set(pCod As String)
            mtppCodAgrupMatr = pCod
        End Set
    End Property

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

    Public ReadOnly Property TipoErro() As CRLib80.crEnumTipoErro
        Get
            Return mvarTipoErro
        End Get
    End Property

    Public WriteOnly Property SetTotal() As Boolean
        Set(pCod As Boolean)
            mvarSetTotal = pCod
        End Set
    End Property

    Public Sub MontaSet()
    On Error GoTo Trata_Erro
    
Dim sSQL  As String
Dim sWhere As String
          
    sSQL = ""
    sWhere = ""
    ' Any cursor from an earlier call is closed before a new query, so repeated MontaSet calls do
    ' not pile up open recordsets.
    If Not (mvarDset Is Nothing) Then
        mvarDset.Close()
    End If
    mvarDset = Nothing
    
    ' Supervisor 0 or TipoRestricao 0 or 1 reads the whole table; Supervisor 1 with TipoRestricao
    ' 2 instead joins SIS_PERFIL_TIPOPESSOA, keeping only types linked to a profile that
    ' SIS_USUARIO_PERFIL gives mvarUsrID.
    If mvarSupervisor = 0 Or mvarTipoRestricao < 2 Then
        sSQL = "SELECT * FROM TIPO_PESSOA TP"
        ' sWhere holds the connector for the next filter: WHERE while nothing has been filtered
        ' yet, AND once a condition exists.
        sWhere = " WHERE "
    Else
        sSQL = "SELECT * FROM TIPO_PESSOA TP, SIS_PERFIL_TIPOPESSOA PT"
        sSQL = sSQL & " WHERE TP.tppCodTipoPessoa=PT.CodTipoPessoa"
        sSQL = sSQL & " AND PT.CodPerfil IN "
        sSQL = sSQL & " (SELECT UP.CodPerfil FROM SIS_USUARIO_PERFIL UP"
        sSQL = sSQL & " WHERE UP.CodUsuario=$[" & mvarUsrID & "])"
        sWhere = " AND "
    End If
    
    ' Filters apply only for values above 0; with TipoFisJur 1 and PesFisCadastro 2 on the
    ' unrestricted branch the statement becomes "... WHERE TP.tppTipoFisJur = %1 AND
    ' TP.tppPesFisCadastro = %2 ORDER BY ...".
    If (mtppTipoFisJur > 0) Then
        sSQL = sSQL & sWhere & "TP.tppTipoFisJur = %" & mtppTipoFisJur
        sWhere = " AND "
    End If
    If (mtppPesFisCadastro > 0) Then
        sSQL = sSQL & sWhere & "TP.tppPesFisCadastro = %" & mtppPesFisCadastro
    End If
    sSQL = sSQL & " ORDER BY TP.tppCodTipoPessoa ASC"
                     
    With oSql
      If .CR_Traduz(sSQL, False) Then
        mvarDset = mvarCn.Execute(.CR_SQLGerado, , 0)
      Else
        mvarCodErro = 1019
        mvarMsgErro = .CR_MsgErro
        mvarTipoErro = crEnumTipoErro.cr1Interno
        mvarRetorno = 2
        Exit Sub
      End If
    End With
      
    ' An empty result gives Retorno 1 and leaves the properties holding their previous values.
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
                     
    ''' <summary>
    ''' Copies the cursor's current row into the five properties and sets Retorno 0; with no cursor
    ''' or at EOF it sets 1 and leaves them untouched. A Null in any of these columns fails the
    ''' conversion and ends in Trata_Erro with Retorno 2.
    ''' </summary>
    Private Sub sMoveDados()
    On Error GoTo Trata_Erro

    If (mvarDset Is Nothing) Then
        mvarRetorno = 1
        Exit Sub
    End If
    If (mvarDset.EOF) Then
        mvarRetorno = 1
        Exit Sub
    End If

    mtppCodTipoPessoa = mvarDset.Fields("tppCodTipoPessoa").Value
    mtppDenominacao = mvarDset.Fields("tppDenominacao").Value
    mtppTipoFisJur = mvarDset.Fields("tppTipoFisJur").Value
    mtppPesFisCadastro = mvarDset.Fields("tppPesFisCadastro").Value
    mtppCodAgrupMatr = mvarDset.Fields("tppCodAgrupMatr").Value
    
    mvarRetorno = 0

    Exit Sub

Trata_Erro:
    mvarCodErro = Err.Number
    mvarMsgErro = Err.Description
    mvarTipoErro = crEnumTipoErro.cr0Sistema
    mvarRetorno = 2
    End Sub
                     
    ''' <summary>
    ''' Resume Next lets Err be checked right after MoveNext, so a failed move reports Retorno 2
    ''' without loading data; called before MontaSet it just returns 1.
    ''' </summary>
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
    ''' Returns tppCodAgrupMatr for the given type code, or "" when no row matches, CR_Traduz
    ''' rejects the statement or the query raises.
    ''' </summary>
    Public Function GetCodAgrup(pTpPessoa As String) As String
      On Error GoTo Trata_Erro

Dim sSQL  As String
Dim RS    As ADODB.Recordset
    
    sSQL = "SELECT TP.tppCodAgrupMatr FROM TIPO_PESSOA TP"
    GetCodAgrup = ""
    sSQL = sSQL & " WHERE TP.tppCodTipoPessoa=$[" & pTpPessoa & "]"
    With oSql
      If .CR_Traduz(sSQL, False) Then
          RS = mvarCn.Execute(.CR_SQLGerado, , 0)
      Else
        mvarCodErro = 1019
        mvarMsgErro = .CR_MsgErro
        mvarTipoErro = crEnumTipoErro.cr1Interno
        GoTo Saida
      End If
    End With
    If (Not RS.EOF) Then
      GetCodAgrup = RS.Fields("tppCodAgrupMatr").Value
    End If
Saida:
      RS = Nothing
      Exit Function
      
Trata_Erro:
      mvarCodErro = Err.Number
      mvarMsgErro = Err.Description
      mvarTipoErro = crEnumTipoErro.cr0Sistema
      GetCodAgrup = ""
      Resume Saida
  
    End Function

    ''' <summary>
    ''' Returns the grouping code only when TIPO_PESSOA holds exactly one distinct tppCodAgrupMatr;
    ''' rows A, A, B give two distinct values, so iReg ends at 2 and the result is "". An empty
    ''' table also gives "".
    ''' </summary>
    Public Function UnicoAgrupMatr() As String
      On Error GoTo Trata_Erro

Dim sSQL  As String
Dim RS    As ADODB.Recordset

Dim iReg  As Short
Dim sCodAgrup As String
    
    sSQL = "SELECT Distinct TP.tppCodAgrupMatr FROM TIPO_PESSOA TP"
    UnicoAgrupMatr = ""
    sCodAgrup = ""
    With oSql
      If .CR_Traduz(sSQL, False) Then
          RS = mvarCn.Execute(.CR_SQLGerado, , 0)
      Else
        mvarCodErro = 1019
        mvarMsgErro = .CR_MsgErro
        mvarTipoErro = crEnumTipoErro.cr1Interno
        GoTo Saida
      End If
    End With
    ' The loop keeps only the last value read, which matters only when the count ends at exactly
    ' 1.
    iReg = 0
    Do While Not RS.EOF
        iReg = iReg + 1
        sCodAgrup = RS.Fields("tppCodAgrupMatr").Value
        RS.MoveNext()
    Loop
    If iReg = 1 Then
        UnicoAgrupMatr = sCodAgrup
    End If
Saida:
      RS = Nothing
      Exit Function
      
Trata_Erro:
      mvarCodErro = Err.Number
      mvarMsgErro = Err.Description
      mvarTipoErro = crEnumTipoErro.cr0Sistema
      UnicoAgrupMatr = ""
      Resume Saida
  
    End Function

    
    Private Sub Class_Initialize_VB6()
    End Sub

    ''' <summary>
    ''' Resume Next makes the close best-effort: even if Close raises, the field is still set to
    ''' Nothing.
    ''' </summary>
    Private Sub Class_Terminate_VB6()
        On Error Resume Next
        If Not (mvarDset Is Nothing) Then
            mvarDset.Close()
        End If
        mvarDset = Nothing
    End Sub

    ''' <summary>
    ''' The connection and giDBClasse are captured here, so an instance keeps using the connection
    ''' object it was created with.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCn = goConexao
        mvarDset = Nothing
        mvarDBClasse = giDBClasse
        mvarSetTotal = True
        mvarUsrID = ""
        mvarMsgErro = ""
        
        mtppCodTipoPessoa = ""
        mtppDenominacao = ""
        mtppCodAgrupMatr = ""
        
        Class_Initialize_VB6()
    End Sub

    ''' <summary>
    ''' Dispose(True) runs the same cleanup whatever the flag, closing the cursor through
    ''' Class_Terminate_VB6, and SuppressFinalize keeps the finalizer from running it again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
         Class_Terminate_VB6()
    End Sub
End Class
