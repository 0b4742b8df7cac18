Imports System.ComponentModel
Imports System.Windows.Forms

Namespace HisabSys

''' <summary>
''' Hides the save-key settings of AemPropertyManager. Each one is shadowed, removed from the grid
''' and not serialized, and its setter discards the value.
''' </summary>
<Description("Availibility Manager of oAEM services without save key support.")> _
Public Class AemPropertyManagerNosaveKey : Inherits AemPropertyManager

    ''' <summary>
    ''' The shadow only applies when the object is used through this type. An AemPropertyManager
    ''' reference still reaches the base property, so reads here always return the base value.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property SaveKeySupport() As eSaveKey
        Get
            Return MyBase.SaveKeySupport
        End Get
        Set(ByVal value As eSaveKey)
            '' do nothing
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property SaveKey() As Keys
        Get
            Return MyBase.SaveKey
        End Get
        Set(ByVal value As Keys)
            '' do nothing
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property SaveIconAlign() As ErrorIconAlignment
        Get
            Return MyBase.SaveIconAlign
        End Get
        Set(ByVal value As ErrorIconAlignment)
            '' do nothing
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property SaveIconBlink() As Boolean
        Get
            Return MyBase.SaveIconBlink
        End Get
        Set(ByVal value As Boolean)
            '' do nothing
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property SaveIconPadding() As Integer
        Get
            Return MyBase.SaveIconPadding
        End Get
        Set(ByVal value As Integer)
            '' do nothing
        End Set
    End Property

End Class

End Namespace
