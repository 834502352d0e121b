Imports SolvaVia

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

End Class
