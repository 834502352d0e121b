Imports System.IO
Imports System.Reflection
Imports SolvaVia

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests stand on: the database solvavia_teste, made once a run from db/schema.sql and
''' tests/dados.sql in the PostgreSQL that SOLVAVIA_TESTE_PG names (a role that may create
''' databases), a host form holding a CRMATR as a program holds it, and a user's actions on the
''' controls.
''' </summary>
Friend Module Ambiente

    Private mCriado As Boolean
    Private mFalha As Exception

    Public Function StringBase() As String
        Return If(Environment.GetEnvironmentVariable("SOLVAVIA_TESTE_PG"), "Host=localhost;Username=solvavia;Password=solvavia;Database=postgres")
    End Function

    Public Function Conexao() As ADODB.Connection
        Dim oCn As New ADODB.Connection
        If Not mCriado Then
            oCn.Open(StringBase())
            oCn.Execute("DROP DATABASE IF EXISTS solvavia_teste WITH (FORCE)")
            oCn.Execute("CREATE DATABASE solvavia_teste")
            oCn.Close()
            oCn.Open(StringBase() & ";Database=solvavia_teste")
            oCn.Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
            oCn.Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dados.sql")))
            oCn.Close()
            mCriado = True
        End If
        oCn.Open(StringBase() & ";Database=solvavia_teste")
        Return oCn
    End Function

    Public Sub Executa(ByVal sSql As String)
        Dim oCn As ADODB.Connection = Conexao()
        oCn.Execute(sSql)
        oCn.Close()
    End Sub

    ''' <summary>
    ''' Runs acao on the form of type T (with that caption, when given) as soon as it is on screen
    ''' (a modal dialog).
    ''' </summary>
    Public Sub AoAbrir(Of T As Form)(ByVal acao As Action(Of T), Optional ByVal pTitulo As String = Nothing)
        ' Idle comes once the dialog has done what its opening queued (not inside DoEvents6); the
        ' timer keeps messages, and so Idle, coming.
        Dim oTimer As New Timer With {.Interval = 20}
        Dim fVerifica As EventHandler = Nothing
        fVerifica =
            Sub()
                Dim oForm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible And (pTitulo Is Nothing OrElse f.Text = pTitulo))
                If oForm Is Nothing OrElse oForm.Cursor Is Cursors.WaitCursor Then Exit Sub
                RemoveHandler Application.Idle, fVerifica
                oTimer.Dispose()
                Try
                    acao(oForm)
                Catch ex As Exception
                    mFalha = ex
                    oForm.Close()
                End Try
            End Sub
        AddHandler Application.Idle, fVerifica
        oTimer.Start()
    End Sub

    ''' <summary>Raises the failure of an action on a dialog, which its modal loop swallowed.</summary>
    Public Sub VerificaDialogos()
        Dim ex As Exception = mFalha
        mFalha = Nothing
        If ex IsNot Nothing Then Throw New Exception("Falha num diálogo", ex)
    End Sub

    Public Function Controle(Of T As Control)(ByVal pDono As Control, ByVal pNome As String) As T
        Return CType(pDono.Controls.Find(pNome, True)(0), T)
    End Function

    ''' <summary>What Windows Forms does on a user's key, click or choice: its On... method.</summary>
    Public Sub Dispara(ByVal pControle As Control, ByVal pMetodo As String, ByVal pArgs As EventArgs)
        pControle.GetType().GetMethod(pMetodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pControle, New Object() {pArgs})
    End Sub

    ''' <summary>
    ''' Presses "..." on the host's control with block size pBloco in the registry, and runs acao on the
    ''' search screen once it lists the first block; acao leaves the screen.
    ''' </summary>
    Public Sub Pesquisa(ByVal h As Hospedeiro, ByVal acao As Action(Of fSelecao), Optional ByVal pBloco As Integer = 100)
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Humanus\8.0\Opcoes").SetValue("TamBlocoBusca", CStr(pBloco))
        AoAbrir(acao)
        h.Pesquisa()
    End Sub

    Public Sub Clica(ByVal pControle As Control)
        Dispara(pControle, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub Tecla(ByVal pControle As Control, ByVal pTecla As Char)
        Dispara(pControle, "OnKeyPress", New KeyPressEventArgs(pTecla))
    End Sub

    Public Function No(ByVal pArvore As VBLibrary.VB6TreeView, ByVal pChave As String) As VBLibrary.VB6Node
        Dim aNos() As TreeNode = CType(pArvore, TreeView).Nodes.Find(pChave, True)
        Return If(aNos.Length = 0, Nothing, CType(aNos(0), VBLibrary.VB6Node))
    End Function

    Public Sub ClicaNo(ByVal pArvore As VBLibrary.VB6TreeView, ByVal pChave As String)
        Dispara(pArvore, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(No(pArvore, pChave), MouseButtons.Left, 1, 0, 0))
    End Sub

    ''' <summary>The names of the person nodes of a tree, type by type, in order.</summary>
    Public Function Pessoas(ByVal pArvore As VBLibrary.VB6TreeView) As String()
        Dim lTextos As New List(Of String)
        Dim fVisita As Action(Of TreeNodeCollection) =
            Sub(oNos)
                For Each oNo As TreeNode In oNos
                    If oNo.Name.StartsWith("P") Then lTextos.Add(oNo.Text.Substring(oNo.Text.IndexOf(")-") + 2))
                    fVisita(oNo.Nodes)
                Next
            End Sub
        fVisita(CType(pArvore, TreeView).Nodes)
        Return lTextos.ToArray()
    End Function

End Module

''' <summary>A host form with a CRMATR set up as a program sets it, and the events it got.</summary>
Public Class Hospedeiro
    Implements IDisposable

    Public ReadOnly Form As New Form With {.Width = 760, .Height = 200}
    Public ReadOnly Ctl As New CRMATR
    Public ReadOnly Respostas As New List(Of Boolean)
    Public ReadOnly Erros As New List(Of Integer)
    Public ReadOnly TiposErro As New List(Of Short)
    Public Cancela As Boolean
    Private ReadOnly mCn As ADODB.Connection = Conexao()

    Public Sub New(Optional ByVal pEmpresa As String = "01", Optional ByVal pUsuario As String = "ADMIN", Optional ByVal pSupervisor As Short = 0, Optional ByVal pRestricao As Short = 0)
        Form.Controls.Add(Ctl)
        Form.Show()
        AddHandler Ctl.Resposta, Sub(v) Respostas.Add(v)
        AddHandler Ctl.Erro, Sub(cod, desc, onde, tipo)
                                 Erros.Add(cod)
                                 TiposErro.Add(tipo)
                             End Sub
        AddHandler Ctl.ValidaAntes, AddressOf ValidaAntes
        Ctl.CR_iDBConexao = mCn
        Ctl.CR_iDBClasse = 2
        Ctl.CR_iCodEmpresa = pEmpresa
        Ctl.CR_iUsrID = pUsuario
        If pSupervisor <> -1 Then Ctl.CR_iUsrSupervisor = pSupervisor
        Ctl.CR_iUsrGrupo = 0
        Ctl.CR_iUsrRestricao = pRestricao
    End Sub

    Private Sub ValidaAntes(ByRef Cancel As Boolean)
        Cancel = Cancela
    End Sub

    Public ReadOnly Property Caixa As VBLibrary.VB6TextBox
        Get
            Return Controle(Of VBLibrary.VB6TextBox)(Ctl, "txNroMatInscricao")
        End Get
    End Property

    Public Function Rotulo(ByVal pNome As String) As String
        Return Controle(Of Label)(Ctl, pNome).Text
    End Function

    ''' <summary>Types the number in the box and presses Enter.</summary>
    Public Sub Busca(ByVal pNumero As String)
        Caixa.Text = pNumero
        Tecla(Caixa, ChrW(13))
    End Sub

    ''' <summary>Presses the "..." button.</summary>
    Public Sub Pesquisa()
        Clica(Controle(Of Control)(Ctl, "cmdExecuta"))
        VerificaDialogos()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        mCn.Close()
        VerificaDialogos()
    End Sub

End Class
