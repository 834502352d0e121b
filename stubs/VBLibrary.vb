' Stand-in for the VB6 migration runtime (VBLibrary): the VB6 functions that the converted code
' calls (VB6Methods, VB6ArrayMethods, VB6VariantMethods), handed on to Microsoft.VisualBasic and
' Windows Forms, the raising of a component's events by name (VB6Utils), its marker interfaces and
' the VB6Object attribute.

Imports System.Reflection

Namespace VBLibrary

    ''' <summary>A component that raises VB6 events by name (a user control).</summary>
    Public Interface IVB6Component
    End Interface

    ''' <summary>A component that holds others (a form).</summary>
    Public Interface IVB6ComponentContainer
    End Interface

    ''' <summary>The VB6 class name under which a converted class was known.</summary>
    <AttributeUsage(AttributeTargets.All, AllowMultiple:=False)>
    Public Class VB6ObjectAttribute
        Inherits Attribute

        Public ReadOnly Property NomeVB6 As String

        Public Sub New(ByVal pNome As String)
            NomeVB6 = pNome
        End Sub
    End Class

    Public Module VB6Methods

        Public Function MsgBox6(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing) As MsgBoxResult
            Return Interaction.MsgBox(Prompt, Buttons, Title)
        End Function

        Public Sub DoEvents6()
            Application.DoEvents()
        End Sub

        Public Function Format6(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As Integer = 1, Optional ByVal WeekOfYear As Integer = 1) As String
            Return Strings.Format(Expression, Style)
        End Function

        Public Function Len6(ByVal Expression As Object) As Integer
            Return Len(CStr(Expression))
        End Function

        Public Function IsNumeric6(ByVal Expression As Object) As Boolean
            Return IsNumeric(Expression)
        End Function

        Public Function String6(ByVal Number As Integer, ByVal Character As Object) As String
            Return StrDup(Number, CStr(Character))
        End Function

        ''' <summary>Loads the form, running its Load once, without showing it.</summary>
        Public Sub Load6(ByVal pForm As VB6Form)
            pForm.Carrega()
        End Sub

        ''' <summary>
        ''' Unloads the form from code (UnloadMode 1) and releases it, so that My.Forms makes a new
        ''' one next time.
        ''' </summary>
        Public Sub Unload6(ByVal pForm As VB6Form)
            If pForm IsNot Nothing Then pForm.Descarrega()
        End Sub

    End Module

    Public Module VB6ArrayMethods

        Public Function UBound6(ByVal Array As Array, Optional ByVal Rank As Integer = 1) As Integer
            Return UBound(Array, Rank)
        End Function

        Public Sub Erase6(Of T)(ByRef Array() As T)
            Array = Nothing
        End Sub

    End Module

    Public Module VB6VariantMethods

        Public Function IsNull6(ByVal Expression As Object) As Boolean
            Return Expression Is Nothing OrElse IsDBNull(Expression)
        End Function

    End Module

    Public Module VB6Utils

        ''' <summary>
        ''' Raises the event named eventName of the component on every handler, as RaiseEvent does.
        ''' Values that a handler changes through ByRef come back in args.
        ''' </summary>
        Public Sub DispatchEvent(ByVal sender As Object, ByVal eventName As String, ByVal args() As Object)
            Dim tTipo As Type = sender.GetType()
            Dim oCampo As FieldInfo = Nothing
            ' Visual Basic keeps the handlers of Event X in the private field XEvent.
            Do While tTipo IsNot Nothing And oCampo Is Nothing
                oCampo = tTipo.GetField(eventName & "Event", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                tTipo = tTipo.BaseType
            Loop
            If oCampo Is Nothing Then Throw New MissingMemberException(sender.GetType().Name, eventName)
            Dim oHandlers As [Delegate] = CType(oCampo.GetValue(sender), [Delegate])
            If oHandlers Is Nothing Then Exit Sub
            For Each oHandler As [Delegate] In oHandlers.GetInvocationList()
                Try
                    oHandler.DynamicInvoke(args)
                Catch ex As TargetInvocationException
                    Throw ex.InnerException
                End Try
            Next
        End Sub

    End Module

End Namespace
