Imports SolvaVia

''' <summary>
''' Tests what CR_Inicializa loads and how it refuses a bad setup. On success it enables the box and
''' the button and fills MATRBib with the company's person types, its branches and the restriction
''' clause. Each failing case gets a fresh host, changes one setting, and expects False, its own
''' error code and a disabled box.
''' </summary>
Public Class InicializaTests

    <Fact>
    Public Sub InicializaCarregaTiposEFiliaisDaEmpresa()
        Using h As New Hospedeiro
            Assert.True(h.Ctl.CR_Inicializa())
            Assert.True(h.Caixa.Enabled)
            Assert.True(Controle(Of Control)(h.Ctl, "cmdExecuta").Enabled)
            Assert.Equal({"01", "02"}, MATRBib.TPP.Select(Function(t) t.Tipo))
            Assert.Equal({"1-Matriz", "2-Filial Sul"}, MATRBib.FIL.Select(Function(f) f.numero & "-" & f.Nome))
            Assert.Equal("", MATRBib.PROP.StringRestricao)
        End Using
    End Sub

    <Fact>
    Public Sub CadaAjusteQueFaltaFalhaComSeuCodigo()
        ' Each pair holds one change made before CR_Inicializa and the code it must give. The last
        ' case uses company 03 instead of 01 and expects 149.
        Dim aCasos() As Tuple(Of Action(Of CRMATR), Integer) = {
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iDBConexao = Nothing, 1002),
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iDBClasse = -1, 1020),
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iCodEmpresa = "", 616),
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iUsrID = "", 1004),
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iUsrRestricao = -1, 1026),
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iTipoDePessoa = crEnumTipoPessoa.cr2PessoaJuridica, 1050),
            Tuple.Create(Of Action(Of CRMATR), Integer)(Sub(c) c.CR_iCodEmpresa = "03", 149)}
        For Each oCaso In aCasos
            Using h As New Hospedeiro
                oCaso.Item1.Invoke(h.Ctl)
                Assert.False(h.Ctl.CR_Inicializa())
                Assert.Equal(oCaso.Item2, h.Ctl.CR_oCodErro)
                Assert.False(h.Caixa.Enabled)
            End Using
        Next
        ' A host that never sets the supervisor flag.
        Using h As New Hospedeiro(pSupervisor:=-1)
            ' Passing -1 makes the Hospedeiro constructor skip CR_iUsrSupervisor, so the control
            ' fails with 1008.
            Assert.False(h.Ctl.CR_Inicializa())
            Assert.Equal(1008, h.Ctl.CR_oCodErro)
        End Using
    End Sub

    <Fact>
    Public Sub SupervisorRestritoVeSoAsFiliaisDeSeusPerfis()
        Using h As New Hospedeiro(pUsuario:="RESTRITO", pSupervisor:=1, pRestricao:=2)
            Assert.True(h.Ctl.CR_Inicializa())
            Assert.Equal({2S}, MATRBib.FIL.Select(Function(f) f.numero))
            ' With restriction 2, only branch 2 is loaded, and the clause filters on that branch
            ' alone.
            Assert.Equal(" AND (ME.mteNroFilial = %2)", MATRBib.PROP.StringRestricao)
        End Using
    End Sub

End Class
