' Stand-in for CRSql80 (the maker's SQL translation library): class CRSql, whose CR_Traduz turns the
' markers in the library's SQL into SQL that the database runs.
'   $[text]      a quoted string: the text up to the next "]", single quotes doubled, "%" kept as is
'                (LIKE patterns need it). A "$[" without its "]" fails.
'   %n  % n      a number, written plainly: "%", optional spaces, optional "-", digits, optional
'                ".digits". A "%" not followed by a number is copied as it is.
'   @date        a date as a masked box gives it, ddmmyyyy or dd/mm/yyyy, written as an ISO date
'                literal such as '2024-03-15' (the database rejects a day that does not exist).
'                Anything else after an "@" is copied as it is.
' Text inside quotes ('...' or "...") already in the SQL is copied untouched.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

Namespace CRSql80

    Public Class CRSql

        ' One alternative per case above, tried left to right; the text between matches is copied.
        Private Shared ReadOnly mvarMarcadores As New Regex(
            "'[^']*(?:'|\z)|""[^""]*(?:""|\z)" &
            "|\$\[(?<texto>[^\]]*)\]|(?<aberto>\$\[)" &
            "|% *(?<numero>-?\d+(?:\.\d+)?)" &
            "|@(?<dia>\d\d)(?<barra>/?)(?<mes>\d\d)\k<barra>(?<ano>\d{4})")

        Private mvarSQLGerado As String = ""
        Private mvarMsgErro As String = ""

        ''' <summary>
        ''' The database class the host works with (2 is PostgreSQL's). Kept for the callers: the
        ''' markers are written the same way for every class.
        ''' </summary>
        Public Property CR_DBClasse() As Short

        ''' <summary>
        ''' The database schema. Kept for the callers; the SQL is not qualified with it.
        ''' </summary>
        Public Property CR_DBEsquema() As String

        ''' <summary>
        ''' The SQL of the last successful CR_Traduz ("" after a failure).
        ''' </summary>
        Public ReadOnly Property CR_SQLGerado() As String
            Get
                CR_SQLGerado = mvarSQLGerado
            End Get
        End Property

        ''' <summary>
        ''' Why the last CR_Traduz failed ("" after a success).
        ''' </summary>
        Public ReadOnly Property CR_MsgErro() As String
            Get
                CR_MsgErro = mvarMsgErro
            End Get
        End Property

        ''' <summary>
        ''' Translates the markers of pSql into CR_SQLGerado. Returns False, with CR_MsgErro set, for
        ''' a "$[" without "]". pMostraErro is accepted for the callers' sake; this stand-in never
        ''' shows a message box.
        ''' </summary>
        Public Function CR_Traduz(ByVal pSql As String, ByVal pMostraErro As Boolean) As Boolean
            Dim iAberto As Integer = -1
            Dim sSql As String

            sSql = mvarMarcadores.Replace(pSql,
                Function(m As Match) As String
                    If m.Groups("texto").Success Then Return "'" & m.Groups("texto").Value.Replace("'", "''") & "'"
                    If m.Groups("numero").Success Then Return m.Groups("numero").Value
                    If m.Groups("ano").Success Then
                        Return "'" & m.Groups("ano").Value & "-" & m.Groups("mes").Value & "-" & m.Groups("dia").Value & "'"
                    End If
                    If m.Groups("aberto").Success AndAlso iAberto < 0 Then iAberto = m.Index
                    Return m.Value
                End Function)

            If iAberto >= 0 Then
                mvarSQLGerado = ""
                mvarMsgErro = "Marcador $[ sem o ] de fechamento na posição " & CStr(iAberto + 1) & " do SQL."
                CR_Traduz = False
            Else
                mvarSQLGerado = sSql
                mvarMsgErro = ""
                CR_Traduz = True
            End If
        End Function

    End Class

End Namespace
