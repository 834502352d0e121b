''' <summary>
''' Example host of CRMATR. Command line: [connection string] [company] [user]. The connection string
''' (Npgsql format) comes from the first argument or else from the variable SOLVAVIA_PG; the company
''' defaults to 01 and the user to ADMIN.
''' </summary>
Module mExemplo

    <STAThread>
    Sub Main(ByVal aArgs() As String)
        Application.EnableVisualStyles()
        Application.Run(New fExemplo(aArgs))
    End Sub

End Module

''' <summary>A form with a CRMATR on it and a label with what the control answered.</summary>
Public Class fExemplo
    Inherits Form

    Private WithEvents oMatr As New CRMATR
    Private ReadOnly lblSaida As New Label
    Private oCn As ADODB.Connection
    Private ReadOnly sConexao As String
    Private ReadOnly sEmpresa As String
    Private ReadOnly sUsuario As String

    Public Sub New(ByVal aArgs() As String)
        sConexao = If(aArgs.Length > 0, aArgs(0), Environment.GetEnvironmentVariable("SOLVAVIA_PG"))
        sEmpresa = If(aArgs.Length > 1, aArgs(1), "01")
        sUsuario = If(aArgs.Length > 2, aArgs(2), "ADMIN")

        Text = "Exemplo CRMATR - empresa " & sEmpresa & ", usuário " & sUsuario
        ClientSize = New Size(712, 250)
        oMatr.Location = New Point(8, 8)
        oMatr.Width = 694
        lblSaida.Location = New Point(8, 116)
        lblSaida.Size = New Size(694, 126)
        lblSaida.BorderStyle = BorderStyle.Fixed3D
        Controls.Add(oMatr)
        Controls.Add(lblSaida)
    End Sub

    Private Sub fExemplo_Load() Handles Me.Load
        If sConexao = "" Then
            lblSaida.Text = "Falta a conexão: Exemplo.exe ""Host=...;Username=...;Password=...;Database=..."" [empresa] [usuário]" _
                & vbCrLf & "(ou a variável de ambiente SOLVAVIA_PG)."
            Exit Sub
        End If
        Try
            oCn = New ADODB.Connection
            oCn.Open(sConexao)
        Catch ex As Exception
            oCn = Nothing
            lblSaida.Text = "Conexão não aberta: " & ex.Message
            Exit Sub
        End Try

        With oMatr
            .CR_iDBConexao = oCn
            .CR_iDBClasse = 2
            .CR_iCodEmpresa = sEmpresa
            .CR_iUsrID = sUsuario
            .CR_iUsrSupervisor = 0
            .CR_iUsrGrupo = 0
            .CR_iUsrRestricao = 0
            If .CR_Inicializa() Then
                lblSaida.Text = "Controle inicializado. Digite uma matrícula e Enter, ou clique em ""..."""
            Else
                lblSaida.Text = "CR_Inicializa falhou: erro " & .CR_oCodErro & " " & .CR_oMsgErro
            End If
        End With
    End Sub

    Private Sub oMatr_Resposta(ByVal Value As Boolean) Handles oMatr.Resposta
        If Not Value Then
            lblSaida.Text = "Nenhuma pessoa escolhida."
            Exit Sub
        End If
        With oMatr
            lblSaida.Text = "Matrícula: " & .CR_oMatricula & vbCrLf _
                & "Código da pessoa: " & .CR_oCodPessoa & vbCrLf _
                & "Nome: " & .CR_oNomePessoa & vbCrLf _
                & "Filial: " & .CR_oNroFilial & vbCrLf _
                & "Tipo de pessoa: " & .CR_oTpPessoaCodigo & " - " & .CR_oTpPessoaDenom & vbCrLf _
                & "Lotação: " & .CR_oCodLotacao & vbCrLf _
                & "Última situação: " & .CR_oUltimaSituacao
        End With
    End Sub

    Private Sub oMatr_Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short) Handles oMatr.Erro
        lblSaida.Text = "Erro " & CodErro & " (tipo " & Tipo & ") em " & Onde & vbCrLf & Descricao
    End Sub

    Private Sub fExemplo_FormClosed() Handles Me.FormClosed
        oMatr.CR_Termina()
        If oCn IsNot Nothing Then oCn.Close()
    End Sub

End Class
