' Stand-in for the maker's CRLib80 library: its error and yes/no enums and the number check of
' CRBiblioteca, with only the members that src/ calls.

Namespace CRLib80

    ''' <summary>
    ''' Where an error comes from. The files also assign 0 and 1 directly, so cr0Sistema is 0 and
    ''' cr1Interno is 1.
    ''' </summary>
    Public Enum crEnumTipoErro As Integer
        cr0Sistema = 0
        cr1Interno = 1
        crErro = 2
        crErroTratado = 3
        crMensagem = 4
        crInformacao = 5
        crOutro = 6
        crVB = 7
    End Enum

    Public Enum crEnumBooleano As Integer
        cr0Nao = 0
        cr1Sim = 1
        cr2Ambos = 2
        cr3EnvioPesquisa = 3
    End Enum

    Public Class CRBiblioteca

        ''' <summary>
        ''' True for a whole positive number that fits an Integer, else False.
        ''' </summary>
        Public Function CR_fValidaMatricula(ByVal pMatricula As String) As Boolean
            Dim lMatricula As Integer
            If pMatricula Is Nothing Then Return False
            pMatricula = Trim(pMatricula)
            If pMatricula = "" OrElse Not pMatricula.All(AddressOf Char.IsDigit) Then Return False
            Return Integer.TryParse(pMatricula, lMatricula) AndAlso lMatricula > 0
        End Function

    End Class

End Namespace
