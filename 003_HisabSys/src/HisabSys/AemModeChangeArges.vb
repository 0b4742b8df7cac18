Namespace HisabSys
''' <summary>
''' A class that provides data for AemModeChanged events.
''' </summary>
Public Class AemModeChangeArges
    Inherits EventArgs


    ''' <summary>
    ''' Constructor, Do Not use it manually. 
    ''' </summary>
    ''' <param name="AemSate"></param>
    ''' <param name="bAddMode"></param>
    ''' <param name="bEditMode"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal AemSate As eAemStatus, ByVal bAddMode As Boolean, ByVal bEditMode As Boolean)
        ' Values are fixed at construction. Every handler of the same event sees the same state
        ' and flags.
        AemSatus_v = AemSate
        addmode_v = bAddMode
        editmode_v = bEditMode
    End Sub

    ''' <summary>
    ''' Current oAEM mode in Change Event.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AemSatus() As eAemStatus
        Get
            Return AemSatus_v
        End Get
    End Property
    Dim AemSatus_v As eAemStatus

    ''' <summary>
    ''' True = oAEM is in Add Mode; False = oAEM is not in Add Mode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property addmode() As Boolean
        Get
            Return addmode_v
        End Get
    End Property
    ''' <summary>
    ''' addmode and editmode are independent flags, and nothing here stops both from being True.
    ''' </summary>
    Dim addmode_v As Boolean

    ''' <summary>
    ''' True = oAEM is in Edit Mode; False = oAEM is not in Edit Mode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property editmode() As Boolean
        Get
            Return editmode_v
        End Get
    End Property
    Dim editmode_v As Boolean
End Class

End Namespace
