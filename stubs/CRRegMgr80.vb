' Stand-in for CRRegMgr80 (the maker's registry library): class CRRegistry reads and writes string
' values under HKEY\PermanentKey\SubKey\section, handed on to Microsoft.Win32.Registry. Mono keeps it
' in files, one folder per key (names in lower case) with a values.xml: HKEY_LOCAL_MACHINE under
' /etc/mono/registry/LocalMachine (or $MONO_REGISTRY_PATH/LocalMachine), HKEY_CURRENT_USER under
' ~/.mono/registry/CurrentUser.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports Microsoft.Win32

Namespace CRRegMgr80

    Public Enum crEnumTipoHKEY
        CR_HKEY_CLASSES_ROOT = &H80000000
        CR_HKEY_CURRENT_USER = &H80000001
        CR_HKEY_LOCAL_MACHINE = &H80000002
        CR_HKEY_USERS = &H80000003
    End Enum

    Public Class CRRegistry

        Private mvarHKEY As crEnumTipoHKEY
        Private mvarPermanentKey As String = ""
        Private mvarSubKey As String = ""

        Public Property CR_HKEY() As crEnumTipoHKEY
            Get
                CR_HKEY = mvarHKEY
            End Get
            Set(ByVal Value As crEnumTipoHKEY)
                mvarHKEY = Value
            End Set
        End Property

        ''' <summary>
        ''' The first part of the key path under the hive, such as "SOFTWARE".
        ''' </summary>
        Public Property CR_PermanentKey() As String
            Get
                CR_PermanentKey = mvarPermanentKey
            End Get
            Set(ByVal Value As String)
                mvarPermanentKey = If(Value, "")
            End Set
        End Property

        ''' <summary>
        ''' The part of the key path after CR_PermanentKey, such as "Humanus\8.0".
        ''' </summary>
        Public Property CR_SubKey() As String
            Get
                CR_SubKey = mvarSubKey
            End Get
            Set(ByVal Value As String)
                mvarSubKey = If(Value, "")
            End Set
        End Property

        ''' <summary>
        ''' The value pNome of key pSecao as text, or "" when the key or the value is missing or
        ''' cannot be read.
        ''' </summary>
        Public Function CR_LeValor(ByVal pSecao As String, ByVal pNome As String) As String
            Dim oRaiz As RegistryKey
            Dim oChave As RegistryKey
            Dim vValor As Object

            CR_LeValor = ""
            Try
                oRaiz = fRaiz()
                If oRaiz Is Nothing Then Exit Function
                oChave = oRaiz.OpenSubKey(fCaminho(pSecao), False)
                If oChave Is Nothing Then Exit Function
                Try
                    vValor = oChave.GetValue(pNome)
                Finally
                    oChave.Close()
                End Try
                If vValor Is Nothing Then Exit Function
                If TypeOf vValor Is String() Then
                    CR_LeValor = Join(DirectCast(vValor, String()), vbNullChar)
                Else
                    CR_LeValor = CStr(vValor)
                End If
            Catch ex As Exception
                CR_LeValor = ""
            End Try
        End Function

        ''' <summary>
        ''' Writes pValor as a string value pNome of key pSecao, creating the keys that are missing.
        ''' Returns 0 on success, 5 when access is denied and 1 on any other failure.
        ''' </summary>
        Public Function CR_GravaValor(ByVal pSecao As String, ByVal pNome As String, ByVal pValor As String) As Short
            Dim oRaiz As RegistryKey
            Dim oChave As RegistryKey

            Try
                oRaiz = fRaiz()
                If oRaiz Is Nothing Then
                    CR_GravaValor = 1
                    Exit Function
                End If
                oChave = oRaiz.CreateSubKey(fCaminho(pSecao))
                If oChave Is Nothing Then
                    CR_GravaValor = 1
                    Exit Function
                End If
                Try
                    oChave.SetValue(If(pNome, ""), If(pValor, ""), RegistryValueKind.String)
                    oChave.Flush()
                Finally
                    oChave.Close()
                End Try
                CR_GravaValor = 0
            Catch ex As UnauthorizedAccessException
                CR_GravaValor = 5
            Catch ex As System.Security.SecurityException
                CR_GravaValor = 5
            Catch ex As Exception
                CR_GravaValor = 1
            End Try
        End Function

        Private Function fRaiz() As RegistryKey
            Select Case mvarHKEY
                Case crEnumTipoHKEY.CR_HKEY_CLASSES_ROOT
                    fRaiz = Registry.ClassesRoot
                Case crEnumTipoHKEY.CR_HKEY_CURRENT_USER
                    fRaiz = Registry.CurrentUser
                Case crEnumTipoHKEY.CR_HKEY_LOCAL_MACHINE
                    fRaiz = Registry.LocalMachine
                Case crEnumTipoHKEY.CR_HKEY_USERS
                    fRaiz = Registry.Users
                Case Else
                    fRaiz = Nothing
            End Select
        End Function

        ''' <summary>
        ''' PermanentKey\SubKey\section, with empty parts and stray backslashes left out.
        ''' </summary>
        Private Function fCaminho(ByVal pSecao As String) As String
            Dim oPartes As New List(Of String)
            For Each sParte As String In New String() {mvarPermanentKey, mvarSubKey, If(pSecao, "")}
                For Each sPedaco As String In sParte.Split("\"c)
                    If sPedaco <> "" Then oPartes.Add(sPedaco)
                Next
            Next
            fCaminho = String.Join("\", oPartes.ToArray())
        End Function

    End Class

End Namespace
