Imports System.ComponentModel

Namespace HisabSys

''' <summary>
''' Entry validity options of a TxtBox: the kind of characters accepted, plus the required flag
''' and error icon of ValidityManages.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ValidityManager
    Inherits ValidityManages

    Private ValidityTyp_v As eEntryValidity = eEntryValidity.None
    <DefaultValue(GetType(eEntryValidity), "None")> _
    Public Property ValidityTyp() As eEntryValidity
        Get
            Return ValidityTyp_v
        End Get
        Set(ByVal value As eEntryValidity)
            ValidityTyp_v = value
            OnValidityOptionsChanged()
        End Set
    End Property

    Private ValidChars_v As String = ""
    <DefaultValue("")> _
    Public Property ValidChars() As String
        Get
            Return ValidChars_v
        End Get
        Set(ByVal value As String)
            ValidChars_v = value
            OnValidityOptionsChanged()
        End Set
    End Property
End Class

''' <summary>
''' Required-entry options of the date boxes.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ValidityManagerTxtDt
    Inherits ValidityManages
End Class

''' <summary>
''' Value range checked when a TxtBox is validated: integer, float and date bounds.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ValueRangeManagerTxtBoxAdv
    <DefaultValue(GetType(eRangeChkTyp), "NoCheck")> Public Property CheckTyp As eRangeChkTyp = eRangeChkTyp.NoCheck
    <DefaultValue(0)> Public Property IntMin As Integer
    <DefaultValue(0)> Public Property IntMax As Integer
    <DefaultValue(0.0R)> Public Property FloatMin As Double
    <DefaultValue(0.0R)> Public Property FloatMax As Double
    Public Property DateMin As Date
    Public Property DateMax As Date
    <DefaultValue(True)> Public Property ShowErrorIcon As Boolean = True
End Class

''' <summary>
''' Value range of a TxtBoxNum.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ValueRangeManagerTxtBoxNum
    Private owner As Control

    Public Sub New()
    End Sub

    Public Sub New(ByVal owner As Control)
        Me.owner = owner
    End Sub

    <DefaultValue(GetType(eRangeChkType), "NoCheck")> Public Property CheckTyp As eRangeChkType = eRangeChkType.NoCheck
    <DefaultValue(0.0R)> Public Property Minimum As Double
    <DefaultValue(0.0R)> Public Property Maximum As Double
End Class

''' <summary>
''' Options of the number entry of a TxtBoxNum. A change raises NumOptionsChanged.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class NumBoxManager
    Public Event NumOptionsChanged()

    Private DecimalLength_v As Integer = 0
    <DefaultValue(0)> _
    Public Property DecimalLength() As Integer
        Get
            Return DecimalLength_v
        End Get
        Set(ByVal value As Integer)
            DecimalLength_v = value
            RaiseEvent NumOptionsChanged()
        End Set
    End Property

    Private AllowNegative_v As Boolean = False
    <DefaultValue(False)> _
    Public Property AllowNegative() As Boolean
        Get
            Return AllowNegative_v
        End Get
        Set(ByVal value As Boolean)
            AllowNegative_v = value
            RaiseEvent NumOptionsChanged()
        End Set
    End Property
End Class

''' <summary>
''' Calculator options of a TxtBox (F4 opens it when SupportOn).
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class TxtBoxCalculatorManager
    Public Event CalculatorChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private SupportOn_v As Boolean = False
    <DefaultValue(False)> _
    Public Property SupportOn() As Boolean
        Get
            Return SupportOn_v
        End Get
        Set(ByVal value As Boolean)
            SupportOn_v = value
            RaiseEvent CalculatorChanged(Me, EventArgs.Empty)
        End Set
    End Property

    <DefaultValue(False)> Public Property DisplayOnMe As Boolean
    <DefaultValue(GetType(Controls.TxtBox.eCalcPosition), "Bottom")> Public Property DisplayPosition As Controls.TxtBox.eCalcPosition = Controls.TxtBox.eCalcPosition.Bottom
    <DefaultValue(0)> Public Property PositionsExtraHt As Integer
    Public Property BorderColor As Color = Color.DarkGray
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property FillColor As New FillColorNoMouseManager
End Class

''' <summary>
''' How the text of a TxtBox is selected when it gets focus.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class TextSelectionType
    Public Enum eTextSelectTyp
        ExactOrFull
        Begenning
        Ending
        CharNos
    End Enum

    <DefaultValue(GetType(eTextSelectTyp), "ExactOrFull")> Public Property SelectionType As eTextSelectTyp = eTextSelectTyp.ExactOrFull
    <DefaultValue(0)> Public Property SelectCharsAfterNos As Integer
End Class

''' <summary>
''' Colours of a combo box in its normal state. A change raises ColorChanged.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ComboColorManager
    Public Event ColorChanged()

    Protected Sub OnColorChanged()
        RaiseEvent ColorChanged()
    End Sub

    Private BackColor_v As Color = SystemColors.Window
    Public Overridable Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            BackColor_v = value
            OnColorChanged()
        End Set
    End Property

    Private ForeColor_v As Color = SystemColors.WindowText
    Public Overridable Property ForeColor() As Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal value As Color)
            ForeColor_v = value
            OnColorChanged()
        End Set
    End Property

    Private Border_v As Color = SystemColors.ControlDark
    Public Overridable Property Border() As Color
        Get
            Return Border_v
        End Get
        Set(ByVal value As Color)
            Border_v = value
            OnColorChanged()
        End Set
    End Property

    Private Arrow_v As Color = SystemColors.ControlText
    Public Overridable Property Arrow() As Color
        Get
            Return Arrow_v
        End Get
        Set(ByVal value As Color)
            Arrow_v = value
            OnColorChanged()
        End Set
    End Property

    Private ArrowBox_v As Color = SystemColors.Control
    Public Overridable Property ArrowBox() As Color
        Get
            Return ArrowBox_v
        End Get
        Set(ByVal value As Color)
            ArrowBox_v = value
            OnColorChanged()
        End Set
    End Property
End Class

''' <summary>
''' Centre and focus of a path gradient, as fractions of the painted size.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class cFocalPoints
    Public Sub New()
    End Sub

    Public Sub New(ByVal centerX As Single, ByVal centerY As Single, ByVal focusX As Single, ByVal focusY As Single)
        CenterPtX = centerX
        CenterPtY = centerY
        FocusPtX = focusX
        FocusPtY = focusY
    End Sub

    <DefaultValue(0.5F)> Public Property CenterPtX As Single = 0.5F
    <DefaultValue(0.5F)> Public Property CenterPtY As Single = 0.5F
    <DefaultValue(0.0F)> Public Property FocusPtX As Single
    <DefaultValue(0.0F)> Public Property FocusPtY As Single

    ''' <summary>
    ''' The centre as fractions of the painted size.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property CenterPoint() As PointF
        Get
            Return New PointF(CenterPtX, CenterPtY)
        End Get
    End Property

    ''' <summary>
    ''' The centre in a painted area of the given size.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property CenterPoint(ByVal sz As Size) As PointF
        Get
            Return New PointF(sz.Width * CenterPtX, sz.Height * CenterPtY)
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property FocusScales() As PointF
        Get
            Return New PointF(FocusPtX, FocusPtY)
        End Get
    End Property

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim o As cFocalPoints = TryCast(obj, cFocalPoints)
        Return o IsNot Nothing AndAlso o.CenterPtX = CenterPtX AndAlso o.CenterPtY = CenterPtY AndAlso o.FocusPtX = FocusPtX AndAlso o.FocusPtY = FocusPtY
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return CenterPtX.GetHashCode Xor CenterPtY.GetHashCode Xor FocusPtX.GetHashCode Xor FocusPtY.GetHashCode
    End Function

    ''' <summary>
    ''' The four values as constructor arguments: "0.5!, 0.5!, 0!, 0!".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Return String.Format(ci, "{0}!, {1}!, {2}!, {3}!", CenterPtX, CenterPtY, FocusPtX, FocusPtY)
    End Function
End Class

Public Enum FocusDirection
    Forward
    Backward
End Enum

Public Enum SwitchStates
    [Off]
    [On]
End Enum

''' <summary>
''' A control that follows the add/edit mode of an oAddEditModeController.
''' </summary>
Public Interface IAEMSupport
    Property AEM() As AemPropertyManagerNosaveKey
    Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean)
End Interface

''' <summary>
''' Sum of each of the grid's SumColumns, in their order.
''' </summary>
Public Class ColumnSumChangedEventArgs
    Inherits EventArgs
    Public ReadOnly Property Summs As New List(Of Double)
End Class

End Namespace
