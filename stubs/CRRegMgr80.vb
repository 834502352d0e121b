' Stand-in for CRRegMgr80 (the maker's registry library): class CRRegistry reads and writes string
' values under HKEY\PermanentKey\SubKey\section, handed on to Microsoft.Win32.Registry. Mono keeps it
' in files, one folder per key (names in lower case) with a values.xml: HKEY_LOCAL_MACHINE under
' /etc/mono/registry/LocalMachine (or $MONO_REGISTRY_PATH/LocalMachine).
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Namespace CRRegMgr80

    ''' <summary>
    ''' The hive; the member's name after "CR_" is the hive's name in a registry path.
    ''' </summary>
    Public Enum crEnumTipoHKEY
        CR_HKEY_LOCAL_MACHINE = &H80000002
    End Enum

    Public Class CRRegistry

        Public Property CR_HKEY() As crEnumTipoHKEY

        ''' <summary>
        ''' The first part of the key path under the hive, such as "SOFTWARE".
        ''' </summary>
        Public Property CR_PermanentKey() As String

        ''' <summary>
        ''' The part of the key path after CR_PermanentKey, such as "Humanus\8.0".
        ''' </summary>
        Public Property CR_SubKey() As String

        ''' <summary>
        ''' The value pNome of key pSecao as text, or "" when the key or the value is missing.
        ''' </summary>
        Public Function CR_LeValor(ByVal pSecao As String, ByVal pNome As String) As String
            CR_LeValor = CStr(Registry.GetValue(fChave(pSecao), pNome, ""))
        End Function

        ''' <summary>
        ''' Writes pValor as a string value pNome of key pSecao, creating the keys that are missing.
        ''' Returns 0 on success and 1 on a failure.
        ''' </summary>
        Public Function CR_GravaValor(ByVal pSecao As String, ByVal pNome As String, ByVal pValor As String) As Short
            Try
                Registry.SetValue(fChave(pSecao), pNome, pValor, RegistryValueKind.String)
                CR_GravaValor = 0
            Catch ex As Exception
                CR_GravaValor = 1
            End Try
        End Function

        Private Function fChave(ByVal pSecao As String) As String
            fChave = Mid(CR_HKEY.ToString(), 4) & "\" & CR_PermanentKey & "\" & CR_SubKey & "\" & pSecao
        End Function

    End Class

End Namespace
