' Holds four corner radii plus an All value that mirrors them. All is a real radius only while
' every corner has the same value, and -1 otherwise. Setting All to a non-negative value copies it
' to all four corners, and each corner setter calls CheckForAll to work All out again from the
' current corners. The attributes let a property grid show the class as a nested property that
' repaints and is converted by CornerConverter.
Namespace HisabSys
<System.ComponentModel.TypeConverter(GetType(CornerConverter))> _
Public Class CornersProperty
#Region "Private Member Variables"
    ''' <summary>
    ''' Starts at -1, but the default constructor's corner setters turn it into 0, because all four
    ''' corners end up equal.
    ''' </summary>
    Private _All As Short = -1
    Private _UpperLeft As Short = 0
    Private _UpperRight As Short = 0
    Private _LowerLeft As Short = 0
    Private _LowerRight As Short = 0
#End Region
#Region "Constructors"
    ' This Constructor creates a Border with different corners
    Public Sub New(ByVal LowerLeft As Short, ByVal LowerRight As Short, ByVal UpperLeft As Short, ByVal UpperRight As Short)
        ' Each setter runs CheckForAll against the other corners as they stand, so All settles
        ' only after the last one. For New(5, 5, 5, 5), All stays -1 through the first three
        ' assignments and becomes 5 when UpperRight is set. For New(3, 0, 0, 0) it stays -1.
        Me.LowerLeft = LowerLeft
        Me.LowerRight = LowerRight
        Me.UpperLeft = UpperLeft
        Me.UpperRight = UpperRight
    End Sub

    ' This Constructor Creates a Border with same Corners
    Public Sub New(ByVal All As Short)
        Me.All = All
    End Sub

    ' This Constructor creates a Border with no corners (0)
    Public Sub New()
        Me.LowerLeft = 0
        Me.LowerRight = 0
        Me.UpperLeft = 0
        Me.UpperRight = 0
    End Sub
#End Region

#Region "Private Functions"
    Private Sub CheckForAll(ByVal val As Short)
        If val = LowerLeft AndAlso val = LowerRight AndAlso val = UpperLeft AndAlso val = UpperRight Then
            ' Reached only when the new value equals all four corners, so All becomes that shared
            ' radius.
            If _All <> val Then _All = val
        Else
            ' Goes through the All setter with -1. The setter stores the marker but leaves the
            ' corners alone, because -1 is not above -1.
            If All <> -1 Then All = -1
        End If
    End Sub
#End Region

#Region "Public Properties"
    <System.ComponentModel.Description("Set the Radius of the All four Corners the same")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValue(-1)> _
    Property All() As Short
        Get
            Return _All
        End Get
        Set(ByVal Value As Short)
            _All = Value
            ' Any negative value, not only -1, is stored as All without changing the corners.
            ' Values of 0 and up overwrite all four corners.
            If Value > -1 Then
                _LowerLeft = Value
                _LowerRight = Value
                _UpperLeft = Value
                _UpperRight = Value
            End If

        End Set
    End Property
    <System.ComponentModel.Description("Set the Radius of the Upper Left Corner")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValue(0)> _
    Property UpperLeft() As Short
        Get
            Return _UpperLeft
        End Get
        Set(ByVal Value As Short)
            _UpperLeft = Value
            CheckForAll(Value)
        End Set
    End Property
    <System.ComponentModel.Description("Set the Radius of the Upper Right Corner")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValue(0)> _
    Property UpperRight() As Short
        Get
            Return _UpperRight
        End Get
        Set(ByVal Value As Short)
            _UpperRight = Value
            CheckForAll(Value)
        End Set
    End Property
    <System.ComponentModel.Description("Set the Radius of the Lower Left Corner")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValue(0)> _
    Property LowerLeft() As Short
        Get
            Return _LowerLeft
        End Get
        Set(ByVal Value As Short)
            _LowerLeft = Value
            CheckForAll(Value)
        End Set
    End Property
    <System.ComponentModel.Description("Set the Radius of the Lower Right Corner")> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValue(0)> _
    Property LowerRight() As Short
        Get
            Return _LowerRight
        End Get
        Set(ByVal Value As Short)
            _LowerRight = Value
            CheckForAll(Value)
        End Set
    End Property


    ''' <summary>
    ''' Equal only when All and each corner match. obj of any other type, or Nothing, is not equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim oTmp As HisabSys.CornersProperty = TryCast(obj, HisabSys.CornersProperty)
        If oTmp Is Nothing Then Return False
        ' All is compared too, so two objects with equal corners differ if one of them later had
        ' All set to a negative value directly.
        Return Me.All = oTmp.All AndAlso Me.LowerLeft = oTmp.LowerLeft AndAlso Me.LowerRight = oTmp.LowerRight AndAlso Me.UpperLeft = oTmp.UpperLeft AndAlso Me.UpperRight = oTmp.UpperRight
    End Function

#End Region
End Class


End Namespace
