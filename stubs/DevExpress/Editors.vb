' Stands in for DevExpress (DevExpress.XtraEditors): list boxes and progress bar built on the WinForms controls.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Enum HighlightStyle
        [Default] = 0
        Standard = 1
        Skinned = 2
    End Enum

    Friend Module BorderStyleMap
        ''' <summary>The WinForms border that draws a DevExpress border style.</summary>
        Friend Function ToWinForms(style As BorderStyles) As BorderStyle
            Select Case style
                Case BorderStyles.Style3D
                    Return BorderStyle.Fixed3D
                Case BorderStyles.NoBorder
                    Return BorderStyle.None
                ' UltraFlat, Office2003 and Default all fall to a single-line WinForms border
                ' here, so the library's distinct flat and Office looks are not drawn.
                Case Else
                    Return BorderStyle.FixedSingle
            End Select
        End Function
    End Module

    ''' <summary>Typed text picks the first item that starts with it, as the list boxes search while typing.</summary>
    Friend Class IncrementalSearcher
        Private _prefix As String = ""
        Private _last As DateTime = DateTime.MinValue

        ''' <summary>Adds a typed character; returns the text to search for, or Nothing when the key is no text.</summary>
        Friend Function Add(ch As Char) As String
            If ch = ChrW(Keys.Back) Then
                If _prefix.Length > 0 Then _prefix = _prefix.Substring(0, _prefix.Length - 1)
                Return _prefix
            End If
            If Char.IsControl(ch) Then
                _prefix = ""
                Return Nothing
            End If
            If (DateTime.Now - _last).TotalSeconds > 1.5 Then _prefix = ""
            _last = DateTime.Now
            _prefix &= ch
            Return _prefix
        End Function
    End Class

    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize

        Private WithEvents _appearance As New AppearanceObject
        Private ReadOnly _lookAndFeel As New UserLookAndFeel
        Private _borderStyle As BorderStyles = BorderStyles.Default
        Private ReadOnly _searcher As New IncrementalSearcher

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        ''' <summary>
        ''' HighlightedItemStyle and LookAndFeel are only stored, because the WinForms list box
        ''' draws its own selection and no skin is applied, unlike the library's skinned list boxes.
        ''' </summary>
        Public Property HighlightedItemStyle As HighlightStyle = HighlightStyle.Default
        Public Property IncrementalSearch As Boolean

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                MyBase.BorderStyle = ToWinForms(value)
            End Set
        End Property

        Private Sub AppearanceChanged(sender As Object, e As EventArgs) Handles _appearance.Changed
            _appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Not IncrementalSearch Then Return
            Dim text As String = _searcher.Add(e.KeyChar)
            If String.IsNullOrEmpty(text) Then Return
            Dim index As Integer = FindString(text)
            If index >= 0 Then SelectedIndex = index
            e.Handled = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckedListBoxControl
        Inherits CheckedListBox
        Implements ISupportInitialize

        Private WithEvents _appearance As New AppearanceObject
        Private ReadOnly _searcher As New IncrementalSearcher

        Public Sub New()
            CheckOnClick = True
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public Property IncrementalSearch As Boolean

        Private Sub AppearanceChanged(sender As Object, e As EventArgs) Handles _appearance.Changed
            _appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Not IncrementalSearch OrElse e.KeyChar = " "c Then Return
            Dim text As String = _searcher.Add(e.KeyChar)
            If String.IsNullOrEmpty(text) Then Return
            Dim index As Integer = FindString(text)
            If index >= 0 Then SelectedIndex = index
            e.Handled = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Value, Minimum and Maximum are the WinForms ones on the control itself, whereas the
    ''' library's ProgressBarControl keeps its range in Properties and its current value in
    ''' Position, which this stub lacks.
    ''' </summary>
    Public Class ProgressBarControl
        Inherits ProgressBar

        Private ReadOnly _properties As RepositoryItemProgressBar

        Public Sub New()
            _properties = New RepositoryItemProgressBar(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemProgressBar
            Get
                Return _properties
            End Get
        End Property

        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            ' Title: the percentage drawn over the bar.
            If m.Msg = &HF AndAlso _properties.ShowTitle Then
                Using g As Graphics = CreateGraphics()
                    Dim range As Integer = Math.Max(1, Maximum - Minimum)
                    Dim text As String = CInt((Value - Minimum) * 100 / range).ToString() & "%"
                    TextRenderer.DrawText(g, text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                End Using
            End If
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default] = 0
        NoBorder = 1
        Style3D = 2
        UltraFlat = 3
        Office2003 = 4
    End Enum

    Public Enum ButtonPredefines
        Combo = 0
    End Enum

    ''' <summary>A button of an editor (the drop-down arrow of a combo box).</summary>
    Public Class EditorButton
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        Public Property Kind As ButtonPredefines
    End Class

    Public Class EditorButtonCollection
        Inherits Collection(Of EditorButton)

        Public Sub AddRange(buttons As EditorButton())
            For Each b As EditorButton In buttons
                Add(b)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Settings of an editor that a grid keeps in GridControl.RepositoryItems.</summary>
    Public MustInherit Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemCheckedComboBoxEdit
        Inherits RepositoryItem

        Private ReadOnly _buttons As New EditorButtonCollection

        Public ReadOnly Property Buttons As EditorButtonCollection
            Get
                Return _buttons
            End Get
        End Property
    End Class

    ''' <summary>Settings of a ProgressBarControl; Step goes to the WinForms progress bar.</summary>
    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Private ReadOnly _owner As ProgressBar
        Private _showTitle As Boolean

        Friend Sub New(owner As ProgressBar)
            _owner = owner
        End Sub

        Public Property [Step] As Integer
            Get
                Return _owner.Step
            End Get
            Set(value As Integer)
                _owner.Step = value
            End Set
        End Property

        Public Property ShowTitle As Boolean
            Get
                Return _showTitle
            End Get
            Set(value As Boolean)
                _showTitle = value
                _owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class RepositoryItemCollection
        Inherits Collection(Of RepositoryItem)

        Public Sub AddRange(items As RepositoryItem())
            For Each item As RepositoryItem In items
                Add(item)
            Next
        End Sub
    End Class

End Namespace
