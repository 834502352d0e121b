' Stand-in for the VB6 migration runtime (VBLibrary and VisualBasic6_Support): the VB6 form and
' user control over Windows Forms, with VB6's Load, Activate, QueryUnload and Unload events, modal
' Show, and positions in the scale of the container (twips, 15 a pixel, unless the container's
' ScaleMode is vbPixels); and Screen6, the screen in twips.

Imports System.ComponentModel
Imports System.Drawing

Namespace VBLibrary

    Public Module VB6Escala

        Public Const TwipsPorPixel As Single = 15

        ''' <summary>
        ''' Units of the control's container per pixel: 1 in a container whose ScaleMode is
        ''' vbPixels, else twips.
        ''' </summary>
        Public Function Fator(ByVal pControle As Control) As Single
            Dim oUserControl As VB6UserControl = TryCast(pControle.Parent, VB6UserControl)
            If oUserControl IsNot Nothing AndAlso oUserControl.ScaleMode = VBRUN.ScaleModeConstants.vbPixels Then Return 1
            Return TwipsPorPixel
        End Function

    End Module

    Public Class VB6Form
        Inherits Form
        Implements IVB6ComponentContainer

        Private mCarregado As Boolean
        Private mAtivado As Boolean
        Private mDescarregando As Boolean

        Public Shadows Event Activate As EventHandler
        Public Event QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
        Public Event Unload(ByRef Cancel As Short)

        Protected Overridable Sub InitializeComponents()
        End Sub

        <Browsable(False)>
        Public Property ObjectIsInitializing As Boolean

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal Value As String)
                Text = Value
            End Set
        End Property

        Public WriteOnly Property MousePointer As VBRUN.MousePointerConstants
            Set(ByVal Value As VBRUN.MousePointerConstants)
                Cursor = If(Value = VBRUN.MousePointerConstants.vbHourglass, Cursors.WaitCursor, Cursors.Default)
            End Set
        End Property

        Public WriteOnly Property BorderStyle As VBRUN.FormBorderStyleConstants
            Set(ByVal Value As VBRUN.FormBorderStyleConstants)
                FormBorderStyle = If(Value = VBRUN.FormBorderStyleConstants.vbFixedSingle, FormBorderStyle.FixedSingle, FormBorderStyle.Sizable)
            End Set
        End Property

        Public WriteOnly Property MaxButton As Boolean
            Set(ByVal Value As Boolean)
                MaximizeBox = Value
            End Set
        End Property

        Public WriteOnly Property MinButton As Boolean
            Set(ByVal Value As Boolean)
                MinimizeBox = Value
            End Set
        End Property

        Public Shadows Property Left As Single
            Get
                Return MyBase.Left * TwipsPorPixel
            End Get
            Set(ByVal Value As Single)
                MyBase.Left = CInt(Value / TwipsPorPixel)
            End Set
        End Property

        Public Shadows Property Top As Single
            Get
                Return MyBase.Top * TwipsPorPixel
            End Get
            Set(ByVal Value As Single)
                MyBase.Top = CInt(Value / TwipsPorPixel)
            End Set
        End Property

        Public Shadows Property Width As Single
            Get
                Return MyBase.Width * TwipsPorPixel
            End Get
            Set(ByVal Value As Single)
                MyBase.Width = CInt(Value / TwipsPorPixel)
            End Set
        End Property

        Public Shadows Property Height As Single
            Get
                Return MyBase.Height * TwipsPorPixel
            End Get
            Set(ByVal Value As Single)
                MyBase.Height = CInt(Value / TwipsPorPixel)
            End Set
        End Property

        ''' <summary>Show(1) shows the form modally and releases it once it is unloaded.</summary>
        Public Overloads Sub Show(ByVal Modal As Object, Optional ByVal OwnerForm As Object = Nothing)
            If CInt(Modal) = 1 Then
                ShowDialog(TryCast(OwnerForm, IWin32Window))
                Dispose()
            Else
                Show()
            End If
        End Sub

        Friend Sub Carrega()
            OnLoad(EventArgs.Empty)
        End Sub

        Friend Sub Descarrega()
            If IsDisposed Then Exit Sub
            mDescarregando = True
            If Visible Then
                Close()
            Else
                Dim iCancela As Short = 0
                Dim iModo As Short = 1
                RaiseEvent QueryUnload(iCancela, iModo)
                If iCancela = 0 Then RaiseEvent Unload(iCancela)
                mDescarregando = False
                If iCancela = 0 Then Dispose()
            End If
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Load6 may have loaded the form already; VB6 runs Form_Load once.
            If mCarregado Then Exit Sub
            mCarregado = True
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnActivated(ByVal e As EventArgs)
            MyBase.OnActivated(e)
            mAtivado = True
            RaiseEvent Activate(Me, e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            ' Mono's Form.OnLoad puts the form among the open forms, so a form that Load6 loaded
            ' before Show(1) is one of those that ShowDialog disables, itself included.
            If Modal And Not Enabled Then Enabled = True
            ' A display without a window manager may not activate the window; VB6 activates a form
            ' that it shows.
            If Not mAtivado Then OnActivated(e)
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            Dim iCancela As Short = If(e.Cancel, 1S, 0S)
            ' A close from code (Unload6) is UnloadMode 1, one from the window's box 0.
            Dim iModo As Short = If(mDescarregando, 1S, 0S)
            mDescarregando = False
            If iCancela = 0 Then RaiseEvent QueryUnload(iCancela, iModo)
            If iCancela = 0 Then RaiseEvent Unload(iCancela)
            e.Cancel = iCancela <> 0
        End Sub

    End Class

    Public Class VB6UserControl
        Inherits UserControl
        Implements IVB6Component, IVB6ComponentContainer, ISupportInitialize

        Private mInicializando As Boolean
        Private mInicializado As Boolean
        Private mTerminado As Boolean

        Public Event EnterFocus As EventHandler

        Protected Overridable Sub InitializeComponents()
        End Sub

        Protected Overridable Sub UserControl_Initialize_VB6()
        End Sub

        Protected Overridable Sub UserControl_Terminate_VB6()
        End Sub

        Protected Sub EnsureVB6LibraryInitialization()
        End Sub

        ''' <summary>
        ''' Set False by InitializeComponents once the designer's code has run: the control is
        ''' built, and UserControl_Initialize_VB6 runs then, once.
        ''' </summary>
        <Browsable(False)>
        Public Property ObjectIsInitializing As Boolean
            Get
                Return mInicializando
            End Get
            Set(ByVal Value As Boolean)
                mInicializando = Value
                If Not Value And Not mInicializado Then
                    mInicializado = True
                    UserControl_Initialize_VB6()
                End If
            End Set
        End Property

        Public Property BackStyle As VB6BackStyleConstants

        Public Property ScaleMode As VBRUN.ScaleModeConstants

        Public Property WidthTwips As Single
            Get
                Return Width * TwipsPorPixel
            End Get
            Set(ByVal Value As Single)
                Width = CInt(Value / TwipsPorPixel)
            End Set
        End Property

        Public Property HeightTwips As Single
            Get
                Return Height * TwipsPorPixel
            End Get
            Set(ByVal Value As Single)
                Height = CInt(Value / TwipsPorPixel)
            End Set
        End Property

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            RaiseEvent EnterFocus(Me, e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing And Not mTerminado Then
                mTerminado = True
                UserControl_Terminate_VB6()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace

Namespace VisualBasic6_Support

    ''' <summary>The screen, in twips.</summary>
    Public Module Screen6

        Public ReadOnly Property Width As Single
            Get
                Return Screen.PrimaryScreen.Bounds.Width * VBLibrary.TwipsPorPixel
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return Screen.PrimaryScreen.Bounds.Height * VBLibrary.TwipsPorPixel
            End Get
        End Property

    End Module

End Namespace
