' Stand-in for the VB6 migration runtime (VBLibrary): the constant enums of the VB6 run-time
' library and of the ActiveX controls that the forms name, with their VB6 values.

Namespace VBLibrary

    Public Enum VB6BorderStyleConstants As Integer
        [Single] = 1
        vb6FixedSolid = 1
    End Enum

    Public Enum VB6BackStyleConstants As Integer
        Transparent = 0
    End Enum

End Namespace

Namespace VBLibrary.VBRUN

    Public Enum CheckBoxConstants As Integer
        vbUnchecked = 0
        vbChecked = 1
    End Enum

    Public Enum ComboBoxConstants As Integer
        vbComboDropDownList = 2
    End Enum

    Public Enum MousePointerConstants As Integer
        vbDefault = 0
        vbHourglass = 11
    End Enum

    Public Enum FormBorderStyleConstants As Integer
        vbFixedSingle = 1
    End Enum

    Public Enum ScaleModeConstants As Integer
        vbPixels = 3
    End Enum

End Namespace

Namespace VBLibrary.MSComctlLib

    Public Enum TreeStyleConstants As Integer
        tvwTreelinesPlusMinusPictureText = 7
    End Enum

    Public Enum LabelEditConstants As Integer
        tvwManual = 1
    End Enum

    Public Enum TreeRelationshipConstants As Integer
        tvwChild = 4
    End Enum

End Namespace

Namespace VBLibrary.MSFlexGridLib

    Public Enum AlignmentSettings As Integer
        flexAlignLeftBottom = 2
    End Enum

    Public Enum AllowUserResizeSettings As Integer
        flexResizeColumns = 1
    End Enum

    Public Enum AppearanceSettings As Integer
        flexFlat = 0
    End Enum

    Public Enum BorderStyleSettings As Integer
        flexBorderNone = 0
    End Enum

    Public Enum FocusRectSettings As Integer
        flexFocusHeavy = 2
    End Enum

    Public Enum GridLineSettings As Integer
        flexGridNone = 0
    End Enum

    Public Enum HighLightSettings As Integer
        flexHighlightWithFocus = 2
    End Enum

    Public Enum SelectionModeSettings As Integer
        flexSelectionByRow = 1
    End Enum

End Namespace

Namespace VBLibrary.MSMask

    Public Enum ClipModeConstants As Integer
        mskExcludeLiterals = 1
    End Enum

End Namespace
