' Stand-in for CRSql80 (the maker's SQL translation library): class CRSql, whose CR_Traduz turns the
' markers in the library's SQL into SQL that the database runs.
'   $[text]      a quoted string: the text up to the next "]", single quotes doubled, "%" kept as is
'                (LIKE patterns need it). A "$[" without its "]" fails.
'   %n  % n      a number, written plainly: "%", optional spaces, optional "-", digits, optional
'                ".digits". A "%" not followed by a number is copied as it is.
'   @date        a date as a masked box gives it, ddmmyyyy or dd/mm/yyyy, written as an ISO date
'                literal such as '2024-03-15'. An "@" not followed by a digit is copied as it is.
' Text inside quotes ('...' or "...") already in the SQL is copied untouched.
Option Strict Off
Option Explicit On

Imports System.Text

Namespace CRSql80

    Public Class CRSql

        Private mvarDBClasse As Short
        Private mvarDBEsquema As String = ""
        Private mvarSQLGerado As String = ""
        Private mvarMsgErro As String = ""

        ''' <summary>
        ''' The database class the host works with (2 is PostgreSQL's). Kept for the callers: the
        ''' markers are written the same way for every class.
        ''' </summary>
        Public Property CR_DBClasse() As Short
            Get
                CR_DBClasse = mvarDBClasse
            End Get
            Set(ByVal Value As Short)
                mvarDBClasse = Value
            End Set
        End Property

        ''' <summary>
        ''' The database schema. Kept for the callers; the SQL is not qualified with it.
        ''' </summary>
        Public Property CR_DBEsquema() As String
            Get
                CR_DBEsquema = mvarDBEsquema
            End Get
            Set(ByVal Value As String)
                mvarDBEsquema = If(Value, "")
            End Set
        End Property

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
        ''' a "$[" without "]" or an "@" date that is not a valid date. pMostraErro is accepted for
        ''' the callers' sake; this stand-in never shows a message box.
        ''' </summary>
        Public Function CR_Traduz(ByVal pSql As String, ByVal pMostraErro As Boolean) As Boolean
            Dim sb As New StringBuilder
            Dim i As Integer
            Dim j As Integer
            Dim n As Integer
            Dim c As Char

            mvarSQLGerado = ""
            mvarMsgErro = ""
            If pSql Is Nothing Then pSql = ""
            n = pSql.Length
            i = 0

            Do While i < n
                c = pSql(i)
                If c = "'"c OrElse c = """"c Then
                    ' A quoted literal or identifier is copied whole. A doubled quote inside just
                    ' closes and reopens it, which copies the same way.
                    j = pSql.IndexOf(c, i + 1)
                    If j < 0 Then j = n - 1
                    sb.Append(pSql, i, j - i + 1)
                    i = j + 1

                ElseIf c = "$"c AndAlso i + 1 < n AndAlso pSql(i + 1) = "["c Then
                    j = pSql.IndexOf("]"c, i + 2)
                    If j < 0 Then
                        mvarMsgErro = "Marcador $[ sem o ] de fechamento na posição " & CStr(i + 1) & " do SQL."
                        CR_Traduz = False
                        Exit Function
                    End If
                    sb.Append("'"c)
                    sb.Append(pSql.Substring(i + 2, j - i - 2).Replace("'", "''"))
                    sb.Append("'"c)
                    i = j + 1

                ElseIf c = "%"c Then
                    Dim sNumero As String = ""
                    Dim iFim As Integer = fLeNumero(pSql, i + 1, sNumero)
                    If iFim < 0 Then
                        sb.Append(c)
                        i = i + 1
                    Else
                        ' "x - %-1" must not become the comment "x --1".
                        If sNumero.StartsWith("-") AndAlso sb.Length > 0 AndAlso "+-*/<>=~!@#%^&|`?".IndexOf(sb(sb.Length - 1)) >= 0 Then
                            sb.Append(" "c)
                        End If
                        sb.Append(sNumero)
                        i = iFim
                    End If

                ElseIf c = "@"c AndAlso i + 1 < n AndAlso Char.IsDigit(pSql(i + 1)) Then
                    j = i + 1
                    Do While j < n AndAlso (Char.IsDigit(pSql(j)) OrElse pSql(j) = "/"c)
                        j = j + 1
                    Loop
                    Dim sData As String = pSql.Substring(i + 1, j - i - 1)
                    Dim sIso As String = fDataIso(sData)
                    If sIso = "" Then
                        mvarMsgErro = "Data inválida no marcador @" & sData & " (posição " & CStr(i + 1) & " do SQL)."
                        CR_Traduz = False
                        Exit Function
                    End If
                    sb.Append("'"c).Append(sIso).Append("'"c)
                    i = j

                Else
                    sb.Append(c)
                    i = i + 1
                End If
            Loop

            mvarSQLGerado = sb.ToString()
            CR_Traduz = True
        End Function

        ''' <summary>
        ''' Reads the number after a "%" starting at pInicio: spaces, an optional "-", digits and an
        ''' optional ".digits". Returns the index after it, or -1 when no number is there.
        ''' </summary>
        Private Shared Function fLeNumero(ByVal pSql As String, ByVal pInicio As Integer, ByRef pNumero As String) As Integer
            Dim k As Integer = pInicio
            Dim iDigitos As Integer
            Dim n As Integer = pSql.Length

            Do While k < n AndAlso pSql(k) = " "c
                k = k + 1
            Loop
            Dim iComeco As Integer = k
            If k < n AndAlso pSql(k) = "-"c Then k = k + 1
            iDigitos = k
            Do While k < n AndAlso Char.IsDigit(pSql(k))
                k = k + 1
            Loop
            If k = iDigitos Then
                fLeNumero = -1
                Exit Function
            End If
            If k + 1 < n AndAlso pSql(k) = "."c AndAlso Char.IsDigit(pSql(k + 1)) Then
                k = k + 1
                Do While k < n AndAlso Char.IsDigit(pSql(k))
                    k = k + 1
                Loop
            End If
            pNumero = pSql.Substring(iComeco, k - iComeco)
            fLeNumero = k
        End Function

        ''' <summary>
        ''' "15032024" or "15/03/2024" gives "2024-03-15"; anything else, or a day that does not
        ''' exist, gives "".
        ''' </summary>
        Private Shared Function fDataIso(ByVal pData As String) As String
            Dim iDia As Integer
            Dim iMes As Integer
            Dim iAno As Integer
            Dim sPartes() As String

            fDataIso = ""
            If pData.IndexOf("/"c) < 0 Then
                If pData.Length <> 8 Then Exit Function
                iDia = CInt(pData.Substring(0, 2))
                iMes = CInt(pData.Substring(2, 2))
                iAno = CInt(pData.Substring(4, 4))
            Else
                sPartes = pData.Split("/"c)
                If sPartes.Length <> 3 Then Exit Function
                If sPartes(0).Length < 1 OrElse sPartes(0).Length > 2 Then Exit Function
                If sPartes(1).Length < 1 OrElse sPartes(1).Length > 2 Then Exit Function
                If sPartes(2).Length <> 4 Then Exit Function
                iDia = CInt(sPartes(0))
                iMes = CInt(sPartes(1))
                iAno = CInt(sPartes(2))
            End If

            If iAno < 1 OrElse iMes < 1 OrElse iMes > 12 Then Exit Function
            If iDia < 1 OrElse iDia > DateTime.DaysInMonth(iAno, iMes) Then Exit Function
            fDataIso = iAno.ToString("0000") & "-" & iMes.ToString("00") & "-" & iDia.ToString("00")
        End Function

    End Class

End Namespace
