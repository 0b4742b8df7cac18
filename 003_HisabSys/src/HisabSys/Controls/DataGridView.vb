' Extends the WinForms DataGridView with settings objects (ColHeades, RowHeades, Border,
' Highlighter, ColDisplay, SummaryManager). Each object raises change events, and the constructor
' wires them to handlers that copy its values onto the base grid. Many base properties are
' shadowed with empty setters, so those objects are the only way to change the matching base
' settings. When a data source is bound, ColumnMasterOperations reads the comma-separated lists in
' ColDisplay to show, caption, size, format, sort, wrap and order the columns. Every cell then
' goes through OnCellFormatting, which applies image paths, conditional styles and group banding
' before the base event fires. Overridden paint, key and row handlers add custom headers, icons,
' borders, transparent backgrounds, Enter-key movement, type-ahead search, record-position text,
' column sums and print and export helpers.
Imports HisabSys.SystemBase
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports oLIB = HisabSys.oLIB
Imports MyWord = HisabSys.MyWord
Imports MyExcel = HisabSys.MyExcel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Namespace HisabSys.Controls
    ''' <summary>
    ''' ColDisplay is marked as the default property, so the designer's property grid selects it
    ''' first; the toolbox attributes let the control appear in the WinForms toolbox with the
    ''' standard grid bitmap.
    ''' </summary>
    <DefaultProperty("ColDisplay"), ToolboxBitmap(GetType(System.Windows.Forms.DataGridView)), ToolboxItemFilter("System.Windows.Forms"), ToolboxItem(True), Description("The DataGridView control used by Soldalix Systems Pvt.")> _
    Public Class DataGridView
        Inherits System.Windows.Forms.DataGridView

        ''' <summary>
        ''' Two pixels is also the width the column-styling, sort-mode and sort-icon code below
        ''' treats as a column that is hidden by width; those places write the literal 2 rather than
        ''' this constant.
        ''' </summary>
        Private Const MIN_COLWIDTH As Integer = 2

        ''' <summary>
        ''' Wires the grid to its settings objects and brings the base grid in line with their
        ''' initial values. Edit mode is EditOnEnter, so a cell opens for editing as soon as it gets
        ''' focus.
        ''' </summary>
        Public Sub New()
            EditMode = DataGridViewEditMode.EditOnEnter
            ' UserPaint, AllPaintingInWmPaint and double buffering make the background, border and
            ' header drawing done in the overrides below happen off-screen in one pass, which
            ' keeps the layered custom drawing from flickering on resize.
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, True)
            ' Runs before the HighlighterChanged handler is attached, so the selection mode and
            ' selection colours match a highlighter that starts with ModeOn set. SelectionMode
            ' here reads the base value through the shadowed getter.
            If Me.Highlighter.ModeOn And Not (SelectionMode = DataGridViewSelectionMode.FullRowSelect) Then HighlighterChanged()
            ' Each settings object raises its own change event, and these handlers copy the new
            ' values onto the base grid and repaint. The subscriptions are made to the instances
            ' that exist at construction time.
            AddHandler ColHeades.ColHeaderChanged, AddressOf HeaderChanged
            AddHandler ColHeades.HeaderCustomChanged, AddressOf HeaderCustomChanged
            AddHandler ColHeades.HeadersMiscChanged, AddressOf HeadersMiscChanged
            AddHandler Border.BorderChanged, AddressOf BorderChanged
            AddHandler Me.Highlighter.HighlighterChanged, AddressOf HighlighterChanged
            AddHandler Me.ColDisplay.ColDisplayChanged, AddressOf ColDisplayListChanged
            AddHandler SummaryManager.SummaryModeChanged, AddressOf SetSummaryRow
            AddHandler RowHeades.RowHeaderChanged, AddressOf RowHeaderChanged
            ' Cell tooltips are switched on so that TipText set by conditional formatting on
            ' individual cells appears on hover.
            ShowCellToolTips = True
            ' Pushes the default Border.BorderStyle onto the base BorderStyle once, because
            ' BorderChanged would otherwise run only after the first change event.
            BorderChanged()
        End Sub

        ''' <summary>
        ''' The grid owns the header settings objects and the cached background bitmap. It also
        ''' disposes the Label assigned to ShowRecPosition, so a caller must not reuse that label
        ''' after the grid is disposed.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If ShowRecPosition_v IsNot Nothing Then ShowRecPosition_v.Dispose()
                If ColHeades_v IsNot Nothing Then ColHeades_v.Dispose()
                If RowHeades_v IsNot Nothing Then RowHeades_v.Dispose()
                If _BackImage IsNot Nothing Then _BackImage.Dispose()
            End If
            ' The fields are cleared even on the finalizer path (disposing False), so later paint
            ' or position code sees Nothing rather than a disposed object.
            ShowRecPosition_v = Nothing
            ColHeades_v = Nothing
            RowHeades_v = Nothing
            _BackImage = Nothing
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Raised from OnRowEnter only when the entered row differs from the row stored in
        ''' PrevSelectedRowIndex.
        ''' </summary>
        Event RowIndexChanged(ByVal e As DataGridViewCellEventArgs)
        ''' <summary>
        ''' Starts at -1, so the first row entered always raises RowIndexChanged.
        ''' </summary>
        Dim PrevSelectedRowIndex_v As Integer = -1
        ReadOnly Property PrevSelectedRowIndex() As Integer
            Get
                Return PrevSelectedRowIndex_v
            End Get
        End Property
        ''' <summary>
        ''' Passes the base notification on first, then raises RowIndexChanged only for a real
        ''' change of row. Example: leave row 3 (OnRowLeave stores 3), then enter row 3 again when
        ''' focus returns, and no event is raised; enter row 5 instead and the event fires, after
        ''' which 5 is stored.
        ''' </summary>
        Protected Overrides Sub OnRowEnter(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnRowEnter(e)
            If e.RowIndex = PrevSelectedRowIndex Then Return
            RaiseEvent RowIndexChanged(e)
            PrevSelectedRowIndex_v = e.RowIndex
        End Sub
        ''' <summary>
        ''' Stores the row being left, so OnRowEnter compares the next row against it. Re-entering
        ''' that same row does not count as a change.
        ''' </summary>
        Protected Overrides Sub OnRowLeave(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnRowLeave(e)
            PrevSelectedRowIndex_v = e.RowIndex
        End Sub

        ''' <summary>
        ''' The default wraps at the row end: Enter moves right through the columns and, from the
        ''' last visible column, to the first column of the next row.
        ''' </summary>
        Dim MoveByENTER_v As eGridMoveByENTER = eGridMoveByENTER.NextColToNexRowHome
        <Category("Soldalix"), DefaultValue(GetType(eGridMoveByENTER), "NextColToNexRowHome"), Description("How moves the focus to the next cell by pressing ENTER key.")> _
        Public Property MoveByENTER() As eGridMoveByENTER
            Get
                Return MoveByENTER_v
            End Get
            Set(ByVal value As eGridMoveByENTER)
                MoveByENTER_v = value
            End Set
        End Property

        ''' <summary>
        ''' The setter is empty, so code and the designer cannot change the base selection mode
        ''' through this property; HighlighterChanged sets it instead (FullRowSelect or
        ''' RowHeaderSelect).
        ''' </summary>
        <Browsable(False)> Overloads Property SelectionMode() As DataGridViewSelectionMode
            Get
                Return MyBase.SelectionMode
            End Get
            Set(ByVal value As DataGridViewSelectionMode)
            End Set
        End Property
        ''' <summary>
        ''' Read-only view of the base selection mode that callers can use without going through the
        ''' shadowed SelectionMode.
        ''' </summary>
        ReadOnly Property SelectionModeNow() As DataGridViewSelectionMode
            Get
                Return MyBase.SelectionMode
            End Get
        End Property

        ''' <summary>
        ''' Carries out the Enter key according to MoveByENTER by sending synthetic Home, Down or
        ''' Right keys to the base key handler. Any other key goes to the base handler directly. The
        ''' result tells the caller whether the key was consumed.
        ''' </summary>
        Private Function EnterKeyProc(ByVal e As Windows.Forms.Keys) As Boolean
            Dim lastCol As DataGridViewColumn
            If e = Windows.Forms.Keys.Enter Then
                'move by enter-key to next-col etc.
                If Me.ReadOnly = False Then
                    ' The last visible column is compared, so hidden trailing columns do not
                    ' count as the end of the row and columns scrolled out of view are reached.
                    lastCol = Me.Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None)
                    ' The current cell is on the last visible column, so the choice is between
                    ' staying put, going back to the row's first cell, or wrapping to the next
                    ' row.
                    If lastCol Is Me.Columns(Me.CurrentCell.ColumnIndex) Then
                        Select Case Me.MoveByENTER
                            ' NextColToNoNextRow leaves the focus on the last column; Enter is
                            ' still consumed by the Return True below.
                            Case eGridMoveByENTER.NextColToNoNextRow
                            Case eGridMoveByENTER.NextColToHome
                                MyBase.ProcessDataGridViewKey(New KeyEventArgs(Windows.Forms.Keys.Home))
                            Case eGridMoveByENTER.NextColToNexRowHome
                                ' Home then Down lands on the first visible column of the
                                ' following row. Example: Enter on the last column of row 2 moves
                                ' to the first column of row 3. On the last row, Down has nowhere
                                ' to go and only the Home step takes effect.
                                MyBase.ProcessDataGridViewKey(New KeyEventArgs(Windows.Forms.Keys.Home))
                                MyBase.ProcessDataGridViewKey(New KeyEventArgs(Windows.Forms.Keys.Down))
                        End Select
                    Else
                        ' Not on the last visible column: NextRow goes straight down in the same
                        ' column, the three NextCol modes step one column right, and NoNextRow
                        ' does nothing.
                        Select Case Me.MoveByENTER
                            Case eGridMoveByENTER.NextRow
                                'press down key
                                MyBase.ProcessDataGridViewKey(New KeyEventArgs(Windows.Forms.Keys.Down))
                            Case eGridMoveByENTER.NoNextRow 'no action
                            Case eGridMoveByENTER.NextColToNoNextRow, eGridMoveByENTER.NextColToHome, eGridMoveByENTER.NextColToNexRowHome
                                'move to the next column
                                MyBase.ProcessDataGridViewKey(New KeyEventArgs(Windows.Forms.Keys.Right))
                        End Select
                    End If
                    ' Enter is reported as handled in every editable case, so the base grid does
                    ' not also apply its own Enter movement.
                    Return True
                Else
                    'Turn off move on readonly=True
                    Select Case Me.MoveByENTER
                        ' In a read-only grid only NextRow claims the key; the other modes return
                        ' False and leave Enter to the caller's default dialog-key handling.
                        Case eGridMoveByENTER.NextRow
                            Return True
                        Case eGridMoveByENTER.NoNextRow, eGridMoveByENTER.NextColToNoNextRow, eGridMoveByENTER.NextColToHome, eGridMoveByENTER.NextColToNexRowHome
                            Return False
                    End Select
                End If
            Else
                ' Keys other than Enter go to the base grid's own DataGridView key handling, not
                ' to this class's override. Exceptions from it are swallowed and the key is
                ' treated as consumed.
                Try
                    Return MyBase.ProcessDataGridViewKey(New KeyEventArgs(e))
                Catch ex As Exception
                    Return True
                End Try
            End If
            ' Reached only if a read-only grid has a MoveByENTER value that none of the cases
            ' above list.
            Return False
        End Function

        ' handle the Enter key 
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            ' With NoNextRow every dialog key, not only Enter, is reported as unhandled here
            ' without the base ProcessDialogKey running; every other mode routes all dialog keys
            ' through EnterKeyProc.
            If Me.MoveByENTER = eGridMoveByENTER.NoNextRow Then Return False
            Return EnterKeyProc(keyData)
        End Function

        ''' <summary>
        ''' Routes the grid's key processing. Escape, and every key under the NextRow mode, go to
        ''' the base ProcessDialogKey so focus can leave the grid; the rest go through this class's
        ''' ProcessDialogKey and EnterKeyProc.
        ''' </summary>
        Protected Overrides Function ProcessDataGridViewKey(e As System.Windows.Forms.KeyEventArgs) As Boolean
            ' While BaseDialogKey is running, the base grid may call back into this method;
            ' sending the key straight to the base handler stops the two methods from calling each
            ' other again.
            If InBaseDialogKey Then Return MyBase.ProcessDataGridViewKey(e)
            ' A read-only grid lets Escape and the NextRow mode reach the base dialog-key
            ' handling, where Tab-like focus movement to other controls can happen.
            If Me.ReadOnly Then
                If e.KeyData = Keys.Escape Then
                    'Call base.ProcessDialogKey to change focus to prev-control(Control.WndProc).
                    Return BaseDialogKey(e.KeyData)
                ElseIf Me.MoveByENTER = eGridMoveByENTER.NextRow Then
                    'Call base.ProcessDialogKey to change focus to next/prev-control(Control.WndProc).
                    Return BaseDialogKey(e.KeyData)
                Else
                    'Call MyClass.ProcessDialogKey.
                    Return MyClass.ProcessDialogKey(CType(e.KeyValue, Keys))
                End If
            Else
                ' In an editable grid NextRow also hands every key to the base dialog-key
                ' handling, the same as in the read-only branch.
                If Me.MoveByENTER = eGridMoveByENTER.NextRow Then
                    'Call base.ProcessDialogKey to change focus to next/prev-control(Control.WndProc).
                    Return BaseDialogKey(e.KeyData)
                ElseIf e.KeyData = Keys.Escape AndAlso Me.EditingControl Is Nothing Then
                    ' Escape with no open editing control has nothing to cancel in a cell, so it
                    ' is passed on for the form's own Escape handling; with an editor open it
                    ' falls through to the branch below.
                    Return BaseDialogKey(e.KeyData)
                Else
                    ' All remaining keys reach EnterKeyProc with modifiers stripped, in the same
                    ' way as the read-only branch.
                    Return MyClass.ProcessDialogKey(CType(e.KeyValue, Keys))
                End If
            End If
        End Function

        ''' <summary>
        ''' Set only for the duration of one BaseDialogKey call; the Finally block clears it even
        ''' when the base handler throws.
        ''' </summary>
        Dim InBaseDialogKey As Boolean
        ''' <summary>
        ''' The base grid's ProcessDialogKey, for the keys handed on above. Under Mono it passes Enter, Escape and Tab back
        ''' to ProcessDataGridViewKey (.NET's does not); meanwhile that gives them the base grid's own key handling, so they
        ''' do not go round until the stack overflows.
        ''' </summary>
        Private Function BaseDialogKey(keyData As Keys) As Boolean
            InBaseDialogKey = True
            Try
                Return MyBase.ProcessDialogKey(keyData)
            Finally
                InBaseDialogKey = False
            End Try
        End Function

        ''' <summary>
        ''' Column-header settings; its change events drive HeaderChanged, HeaderCustomChanged and
        ''' HeadersMiscChanged. Content serialization makes the designer write its inner properties
        ''' rather than a new instance.
        ''' </summary>
        Dim ColHeades_v As New ColHeader
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Description("ColumnHeaders attributes.")> _
        Public Property ColHeades() As ColHeader
            Get
                Return ColHeades_v
            End Get
            Set(ByVal value As ColHeader)
                ' Replacing the object repaints at once. Refresh paints synchronously, and
                ' Invalidate queues a further repaint.
                ColHeades_v = value
                Me.Refresh()
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Any header attribute change is shown at once by repainting the whole grid.
        ''' </summary>
        Private Sub HeaderChanged()
            Me.Refresh()
            Me.Invalidate()
        End Sub
        Private Sub HeaderCustomChanged()
            ' When custom painting is on, the header height is fixed (DisableResizing). The custom
            ' fill, image and text drawing then work with a known cell height.
            If Me.ColHeades.ApplyCustom Then MyBase.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.Invalidate()
        End Sub
        ''' <summary>
        ''' Copies every header setting from ColHeades onto the base grid. These base properties are
        ''' shadowed with empty setters, so this handler is the way they change.
        ''' </summary>
        Private Sub HeadersMiscChanged()
            With Me.ColHeades
                MyBase.EnableHeadersVisualStyles = .EnableVisualStyles
                MyBase.ColumnHeadersBorderStyle = .BorderStyle
                ' A ColHeades object without a style takes the base grid's current header style
                ' first, so the following assignment never sets the base style to Nothing.
                If .DefaultCellStyle Is Nothing Then .DefaultCellStyle = MyBase.ColumnHeadersDefaultCellStyle
                MyBase.ColumnHeadersDefaultCellStyle = .DefaultCellStyle
                MyBase.AllowUserToResizeColumns = .WidthResizable
                MyBase.ColumnHeadersHeightSizeMode = .HeightSizeMode
                ' A header height below 4 pixels is taken as unset and replaced by the grid's
                ' current height before it is applied. Example: HeadersHeight 0 with a base height
                ' of 23 stores 23 in ColHeades and leaves the base at 23.
                If .HeadersHeight < 4 Then .HeadersHeight = MyBase.ColumnHeadersHeight
                MyBase.ColumnHeadersHeight = .HeadersHeight
                MyBase.ColumnHeadersVisible = .HeadersVisible
            End With
        End Sub
        ''' <summary>
        ''' This and the following shadowed header properties return the base value but discard
        ''' writes and hide themselves from the property grid; the values are set through ColHeades
        ''' and copied in by HeadersMiscChanged.
        ''' </summary>
        <Browsable(False)> Shadows Property ColumnHeadersBorderStyle() As DataGridViewHeaderBorderStyle
            Get
                Return MyBase.ColumnHeadersBorderStyle
            End Get
            Set(ByVal value As DataGridViewHeaderBorderStyle)
            End Set
        End Property
        <Browsable(False)> Shadows Property ColumnHeadersDefaultCellStyle() As DataGridViewCellStyle
            Get
                Return MyBase.ColumnHeadersDefaultCellStyle
            End Get
            Set(ByVal value As DataGridViewCellStyle)
            End Set
        End Property
        <Browsable(False)> Shadows Property ColumnHeadersHeightSizeMode() As Windows.Forms.DataGridViewColumnHeadersHeightSizeMode
            Get
                Return MyBase.ColumnHeadersHeightSizeMode
            End Get
            Set(ByVal value As Windows.Forms.DataGridViewColumnHeadersHeightSizeMode)
            End Set
        End Property
        <Browsable(False)> Shadows Property ColumnHeadersHeight() As Integer
            Get
                Return MyBase.ColumnHeadersHeight
            End Get
            Set(ByVal value As Integer)
            End Set
        End Property
        <Browsable(False)> Shadows Property ColumnHeadersVisible() As Boolean
            Get
                Return MyBase.ColumnHeadersVisible
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property
        <Browsable(False)> Shadows Property EnableHeadersVisualStyles() As Boolean
            Get
                Return MyBase.EnableHeadersVisualStyles
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property
        <Browsable(False)> Shadows Property AllowUserToResizeColumns() As Boolean
            Get
                Return MyBase.AllowUserToResizeColumns
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' AllowUserToResizeRows is driven by RowHeades.HeightResizeable in RowHeaderChanged;
        ''' writes through this property are discarded.
        ''' </summary>
        <Browsable(False)> Shadows Property AllowUserToResizeRows() As Boolean
            Get
                Return MyBase.AllowUserToResizeRows
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Row-header settings; their change event runs RowHeaderChanged, which copies them onto
        ''' the base grid.
        ''' </summary>
        Dim RowHeades_v As New RowHeader
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property RowHeades() As RowHeader
            Get
                Return RowHeades_v
            End Get
            Set(ByVal value As RowHeader)
                RowHeades_v = value
                Me.Refresh()
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Copies each row-header setting onto the base properties, which are shadowed below so
        ''' that writes from other code are ignored. Row-height resizing follows
        ''' RowHeades.HeightResizeable.
        ''' </summary>
        Private Sub RowHeaderChanged()
            MyBase.RowHeadersBorderStyle = RowHeades.BorderStyle
            MyBase.AllowUserToResizeRows = RowHeades.HeightResizeable
            MyBase.RowHeadersWidthSizeMode = RowHeades.WidthSizeMode
            MyBase.RowHeadersWidth = Me.RowHeades.HeadersWidth
            MyBase.RowHeadersVisible = RowHeades.HeadersVisible
            Me.Invalidate()
        End Sub
        ''' <summary>
        ''' This and the following row-header properties return the base value but discard writes;
        ''' RowHeades is where they are changed.
        ''' </summary>
        <Browsable(False)> Shadows Property RowHeadersBorderStyle() As DataGridViewHeaderBorderStyle
            Get
                Return MyBase.RowHeadersBorderStyle
            End Get
            Set(ByVal value As DataGridViewHeaderBorderStyle)
            End Set
        End Property
        <Browsable(False)> Shadows Property RowHeadersDefaultCellStyle() As DataGridViewCellStyle
            Get
                Return MyBase.RowHeadersDefaultCellStyle
            End Get
            Set(ByVal value As DataGridViewCellStyle)
            End Set
        End Property
        <Browsable(False)> Shadows Property RowHeadersWidthSizeMode() As Windows.Forms.DataGridViewRowHeadersWidthSizeMode
            Get
                Return MyBase.RowHeadersWidthSizeMode
            End Get
            Set(ByVal value As Windows.Forms.DataGridViewRowHeadersWidthSizeMode)
            End Set
        End Property
        <Browsable(False)> Shadows Property RowHeadersWidth() As Integer
            Get
                Return MyBase.RowHeadersWidth
            End Get
            Set(ByVal value As Integer)
            End Set
        End Property
        <Browsable(False)> Shadows Property RowHeadersVisible() As Boolean
            Get
                Return MyBase.RowHeadersVisible
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Chooses a header height mode from nHt: -1 or less picks AutoSize, 0 picks
        ''' EnableResizing, above 5 picks DisableResizing, and 1 to 5 choose no mode. The height is
        ''' written only when the mode read back is DisableResizing. Both writes go through this
        ''' class's shadowed properties.
        ''' </summary>
        Public Sub ColHeadHeightAdjust(ByVal nHt As Integer)
            Select Case nHt
                Case Is = -1, Is < -1
                    Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                Case Is = 0
                    Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                Case Else
                    If nHt > 5 Then
                        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                    End If
            End Select
            If Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing Then Me.ColumnHeadersHeight = nHt
        End Sub
        ''' <summary>
        ''' Checks whether a column name appears in a comma-separated list, ignoring case and
        ''' surrounding spaces. Example: "Qty" matches " qty " in "Code, qty". An empty list splits
        ''' into one blank entry, so only a blank name matches it.
        ''' </summary>
        Private Function IsPresentInList(ByVal colNm As String, ByVal fldList As String) As Boolean
            Dim bRtnVal As Boolean = False
            Dim aList() As String = fldList.Split(","c)
            Dim i As Integer
            For i = 0 To UBound(aList)
                If colNm.ToString.ToLower.Trim = aList(i).ToString.ToLower.Trim Then
                    bRtnVal = True
                    Exit For
                End If
            Next
            Return bRtnVal
        End Function
        ''' <summary>
        ''' Adds a trailing backslash when the path lacks one. Example: "C:\img" becomes "C:\img\",
        ''' and "C:\img\" is returned unchanged.
        ''' </summary>
        Public Function AddBs(ByVal cPath As String) As String
            Dim cNewPath As String = ""
            cNewPath = cPath & IIf(cPath.EndsWith("\") = False, "\", "")
            Return cNewPath
        End Function
        ''' <summary>
        ''' Joins the header image folder (ColHeades.ImageFileLocation) with a file name and returns
        ''' the path only when that file exists; otherwise it returns an empty string, which the
        ''' caller treats as "no image".
        ''' </summary>
        Private Function GetImageFile(ByVal fileWithPath As String) As String
            If System.IO.File.Exists(AddBs(Me.ColHeades.ImageFileLocation) & fileWithPath) Then
                Return AddBs(Me.ColHeades.ImageFileLocation) & fileWithPath
            End If
            Return ""
        End Function

        'CustomPainting---------------------------------------------------------------------------------------------------------
        Private Sub PaintColumnHerders(ByVal e As DataGridViewCellPaintingEventArgs)
            ' Custom column-header painting runs only when ApplyCustom is set and only for header
            ' cells (row index -1). The order matters: the fill goes first, then the image, text
            ' and sort glyph are drawn over it.
            If Me.ColHeades.ApplyCustom Then
                If e.RowIndex = -1 Then
                    PaintHeaderFillColor(e)
                    PaintColumnImages(e)
                    PaintHeaderText(e)
                    PaintSortIcon(e)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Paints the background and grid lines of header cells (row -1), the top-left corner
        ''' (-1,-1) and row headers (column -1), then sets e.Handled so the base grid draws none of
        ''' its own background or borders for the cell.
        ''' </summary>
        Private Sub PaintHeaderFillColor(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim defaultBackColor As Color
            If Me.ColHeades.ApplyCustom Then
                Dim defaultForeColor As Color
                If e.RowIndex = -1 Then
                    With Me.ColumnHeadersDefaultCellStyle
                        defaultBackColor = .BackColor
                        defaultForeColor = .ForeColor
                    End With
                End If
                If e.ColumnIndex = -1 Then
                    With Me.ColumnHeadersDefaultCellStyle
                        defaultBackColor = .BackColor
                        defaultForeColor = .ForeColor
                    End With
                End If
                ' A Color compared with Nothing is compared with the default Color (Empty), so
                ' only colours set in ColHeades override the grid's header style.
                If ColHeades.BackColor <> Nothing Then defaultBackColor = ColHeades.BackColor
                If ColHeades.ForeColor <> Nothing Then defaultForeColor = ColHeades.ForeColor
                Dim g As Graphics = e.Graphics

                Using gP As New GraphicsPath
                    Dim rect As Rectangle = e.CellBounds

                    'to adjust the leftmost(-1,-1) corner rectangle only
                    If e.RowIndex = -1 AndAlso e.ColumnIndex = -1 Then
                        ' The corner cell is shrunk by one pixel on the top and left so its fill
                        ' stays inside the grid's outer border.
                        rect.X += 1
                        rect.Y += 1
                        rect.Width -= 1
                        rect.Height -= 1
                    End If
                    'topinner
                    If e.RowIndex = -1 AndAlso e.ColumnIndex > -1 Then
                        ' Column header cells start one pixel lower; when HeaderGridOn is set they
                        ' also lose a pixel on the right and bottom, which leaves room for the
                        ' grid lines drawn below.
                        rect.Y += 1
                        If Me.ColHeades.HeaderGridOn Then
                            rect.Width -= 1
                            rect.Height -= 1
                        End If
                    End If
                    'leftinner
                    If e.ColumnIndex = -1 AndAlso e.RowIndex > -1 Then
                        ' Row header cells start one pixel to the right, and with HeaderGridOn
                        ' they lose the right and bottom pixel for the grid lines.
                        rect.X += 1
                        If Me.ColHeades.HeaderGridOn Then
                            rect.Width -= 1
                            rect.Height -= 1
                        End If
                    End If
                    gP.AddRectangle(rect)

                    ' FillColor paints the inset rectangle using the chosen back colour and the
                    ' Enabled state, so a disabled grid gets the FillColor's disabled look.
                    ColHeades.FillColor.OnPaint(g, rect.Size, rect, gP, defaultBackColor, Me.Enabled)
                    ' For row headers with ColumnVerticalRowHorizontal set and a vertical linear
                    ' gradient, the fill is painted again with a horizontal gradient. Row headers
                    ' then shade across their width, matching column headers that shade down their
                    ' height.
                    If e.ColumnIndex = -1 AndAlso ColHeades.FillColor.ColumnVerticalRowHorizontal Then
                        If ColHeades.FillColor.FillType = eFillType.GradientLinear AndAlso ColHeades.FillColor.FillTypeLinear = LinearGradientMode.Vertical AndAlso ColHeades.FillColor.LinearBrushType = eLinearBrushType.GradientLinear Then
                            If e.RowIndex > -1 Then
                                ' The two White colours are placeholders: InterpolationColors
                                ' replaces them with the fill blend (or the disabled blend), laid
                                ' out at FillColorBlend's positions.
                                Using br As New LinearGradientBrush(e.CellBounds, Color.White, Color.White, LinearGradientMode.Horizontal)
                                    Dim cbl As New ColorBlend
                                    With cbl
                                        If Me.Enabled Then
                                            .Colors = ColHeades.FillColor.GetFillBlend
                                        Else
                                            .Colors = ColHeades.FillColor.MouseColor.DisabledBlend
                                        End If
                                        .Positions = ColHeades.FillColor.FillColorBlend.iPoint
                                    End With
                                    br.InterpolationColors = cbl
                                    g.FillPath(br, gP)
                                End Using
                            End If
                        End If
                    End If
                    'draw gridline for above fillColor
                    If e.RowIndex = -1 AndAlso e.ColumnIndex = -1 Then
                        ' The corner cell gets its own grid lines. Its right and bottom edges are
                        ' drawn one pixel further in when HeaderGridOn is set, because the
                        ' rectangle was already shrunk for that case above.
                        Using gridP As New Pen(Me.ColHeades.HeaderGridColor, 1.0F)
                            If e.ColumnIndex = -1 Then
                                rect.Width -= 1
                            End If
                            If e.RowIndex = -1 Then
                                rect.Height -= 1
                            End If
                            If Me.ColHeades.HeaderGridOn Then
                                e.Graphics.DrawLine(gridP, rect.Left, rect.Bottom - 1, rect.Right, rect.Bottom - 1)
                            Else
                                e.Graphics.DrawLine(gridP, rect.Left, rect.Bottom, rect.Right, rect.Bottom)
                            End If
                            ' With no outer border, the top and left edges are drawn here as well,
                            ' so the header block still has a visible outline.
                            If Border.BorderStyle = eBorderStyle.None Then
                                e.Graphics.DrawLine(gridP, rect.Left, rect.Top, rect.Right, rect.Top)
                                e.Graphics.DrawLine(gridP, rect.Left, rect.Top, rect.Left, rect.Bottom)
                            End If
                            e.Graphics.DrawLine(gridP, rect.Right, rect.Top, rect.Right, rect.Bottom)
                        End Using
                    End If
                    'top inner gridline
                    If e.RowIndex = -1 AndAlso e.ColumnIndex > -1 Then
                        ' Column header cells get a bottom line and a right-hand separator; the
                        ' top line is added only when the grid has no border.
                        Using gridP As New Pen(Me.ColHeades.HeaderGridColor, 1.0F)
                            If e.RowIndex = -1 Then
                                rect.Height -= 1
                                e.Graphics.DrawLine(gridP, rect.Left, rect.Bottom - 1, rect.Right, rect.Bottom - 1)
                                If Border.BorderStyle = eBorderStyle.None Then e.Graphics.DrawLine(gridP, rect.Left, rect.Top, rect.Right, rect.Top)
                                e.Graphics.DrawLine(gridP, rect.Right, rect.Top, rect.Right, rect.Bottom)
                            End If
                        End Using
                    End If
                    'inner gridline
                    If e.ColumnIndex = -1 AndAlso e.RowIndex > -1 Then
                        ' Row header cells get a right-hand separator (one pixel further in when
                        ' HeaderGridOn is off) and a bottom line; the left line is added only when
                        ' the grid has no border.
                        Using gridP As New Pen(Me.ColHeades.HeaderGridColor, 1.0F)
                            If e.ColumnIndex = -1 Then
                                rect.Width -= 1
                                If Me.ColHeades.HeaderGridOn Then
                                    e.Graphics.DrawLine(gridP, rect.Right, rect.Top, rect.Right, rect.Bottom)
                                Else
                                    e.Graphics.DrawLine(gridP, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom)
                                End If
                                If Border.BorderStyle = eBorderStyle.None Then e.Graphics.DrawLine(gridP, rect.Left, rect.Top, rect.Left, rect.Bottom)
                                e.Graphics.DrawLine(gridP, rect.Left, rect.Bottom, rect.Right, rect.Bottom)
                            End If
                        End Using
                    End If
                End Using
                ' Marks the cell painted even when the image and text steps that follow do
                ' nothing, so the base header rendering never shows through.
                e.Handled = True
            End If
        End Sub
        ''' <summary>
        ''' Draws a header image for a column header cell. The image comes from HeadsImageList,
        ''' otherwise from the comma-separated ImageFileList, and finally from HeadsFixedImage. The
        ''' entry is picked by the column's DisplayIndex, so an image follows the column's on-screen
        ''' position and not its collection index.
        ''' </summary>
        Private Sub PaintColumnImages(ByVal e As DataGridViewCellPaintingEventArgs)
            If Me.ColHeades.ApplyCustom Then
                If e.RowIndex = -1 Then
                    Dim faceImage As System.Drawing.Image = Nothing
                    If Me.ColHeades.HeadsImageList IsNot Nothing Then
                        ' An image list shorter than the number of columns falls back to the fixed
                        ' image. Example: 3 images and DisplayIndex 4 uses HeadsFixedImage.
                        If Me.ColHeades.HeadsImageList.Images.Count - 1 >= Me.Columns(e.ColumnIndex).DisplayIndex Then
                            faceImage = Me.ColHeades.HeadsImageList.Images.Item(Me.Columns(e.ColumnIndex).DisplayIndex)
                        Else
                            faceImage = Me.ColHeades.HeadsFixedImage
                        End If
                    Else
                        ' ImageFileList entries are matched by position against DisplayIndex; a
                        ' missing or non-existent file leaves imgFile empty and the fixed image is
                        ' used.
                        If Me.ColHeades.ImageFileList.Length > 0 Then
                            Dim aList() As String = Me.ColHeades.ImageFileList.Split(","c)
                            Dim imgFile As String = ""
                            Try
                                Dim i As Integer
                                For i = 0 To UBound(aList)
                                    imgFile = ""
                                    If i = Me.Columns(e.ColumnIndex).DisplayIndex Then
                                        imgFile = GetImageFile(aList(i).ToString.Trim)
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                            If imgFile.Length > 0 Then
                                ' The file is loaded from disk on every header paint and is not
                                ' cached.
                                faceImage = Image.FromFile(imgFile)
                            Else
                                faceImage = Me.ColHeades.HeadsFixedImage
                            End If
                        Else
                            faceImage = Me.ColHeades.HeadsFixedImage
                        End If
                    End If
                    'set graphic
                    If faceImage IsNot Nothing Then
                        Dim g As Graphics = e.Graphics
                        ' The top-left corner cell (column -1) is skipped, so images appear only
                        ' on real column headers.
                        If e.ColumnIndex <> -1 Then 'leftheader
                            Dim faceImageSize As Size
                            ' ImageSizeApply draws at the configured ImageSize; otherwise the
                            ' image's own pixel size is used. FillCell and Tile ignore both.
                            If Me.ColHeades.ImageSizeApply Then
                                faceImageSize = Me.ColHeades.ImageSize
                            Else
                                faceImageSize = faceImage.Size
                            End If
                            Select Case Me.ColHeades.ImageAlign
                                Case eColHeadImageAlignments.FillCell
                                    g.DrawImage(faceImage, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height)
                                Case eColHeadImageAlignments.SingleCentered
                                    ' Centred in both directions. Example: cell at X=200, width
                                    ' 100, height 24 with a 16x16 image draws at X=242, Y=cell
                                    ' top+4.
                                    g.DrawImage(faceImage, ((e.CellBounds.Width - faceImageSize.Width) \ 2) + e.CellBounds.X, ((e.CellBounds.Height - faceImageSize.Height) \ 2) + e.CellBounds.Y, faceImageSize.Width, faceImageSize.Height)
                                Case eColHeadImageAlignments.SingleLeft
                                    g.DrawImage(faceImage, e.CellBounds.X, ((e.CellBounds.Height - faceImageSize.Height) \ 2) + e.CellBounds.Y, faceImageSize.Width, faceImageSize.Height)
                                Case eColHeadImageAlignments.SingleRight
                                    ' Right-aligned: the image's right edge touches the cell's
                                    ' right edge, and it is centred vertically like the other
                                    ' single-image cases.
                                    g.DrawImage(faceImage, (e.CellBounds.Width - faceImageSize.Width) + e.CellBounds.X, ((e.CellBounds.Height - faceImageSize.Height) \ 2) + e.CellBounds.Y, faceImageSize.Width, faceImageSize.Height)
                                Case eColHeadImageAlignments.Tile
                                    ' Tiling fills the clip bounds rather than the cell bounds, so
                                    ' the pattern starts at the texture origin and the tile brush
                                    ' is created on every paint.
                                    Dim tileBrush As New TextureBrush(faceImage, Drawing2D.WrapMode.Tile)
                                    g.FillRectangle(tileBrush, e.ClipBounds)
                                Case Else
                                    ' Any other alignment stretches the image to the clip width
                                    ' and the cell height, anchored at the cell's top-left corner.
                                    g.DrawImage(faceImage, e.CellBounds.X, e.CellBounds.Y, e.ClipBounds.Width, e.CellBounds.Height)
                            End Select
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Draws a column header's caption with ColHeades.Font and colour, mapping the header
        ''' style's alignment and wrap settings onto a StringFormat. Captions named in
        ''' ListOfBoldHeads are drawn bold. The cell is always marked handled afterwards.
        ''' </summary>
        Private Sub PaintHeaderText(ByVal e As DataGridViewCellPaintingEventArgs)
            If Me.ColHeades.ApplyCustom Then
                If e.RowIndex = -1 Then
                    ' A header with no value is marked painted without text, which leaves the fill
                    ' and image alone.
                    If e.Value Is Nothing Then
                        e.Handled = True
                        Return
                    End If
                    Dim cellStyleForeColor As Color
                    With Me.ColumnHeadersDefaultCellStyle
                        cellStyleForeColor = .ForeColor
                    End With
                    ' The foreground starts from the header style and is replaced by
                    ' ColHeades.ForeColor only when that colour is set (not Empty).
                    If ColHeades.ForeColor <> Nothing Then
                        cellStyleForeColor = ColHeades.ForeColor
                    End If
                    Dim g As Graphics = e.Graphics
                    Using sf As New StringFormat
                        With sf
                            ' Each of the nine content alignments maps to a horizontal Alignment
                            ' and a vertical LineAlignment. Example: BottomRight becomes Far/Far,
                            ' MiddleLeft becomes Near/Center. NotSet leaves the StringFormat
                            ' defaults (Near/Near).
                            Select Case ColumnHeadersDefaultCellStyle.Alignment
                                Case DataGridViewContentAlignment.BottomCenter
                                    .Alignment = StringAlignment.Center : .LineAlignment = StringAlignment.Far
                                Case DataGridViewContentAlignment.BottomLeft
                                    .Alignment = StringAlignment.Near : .LineAlignment = StringAlignment.Far
                                Case DataGridViewContentAlignment.BottomRight
                                    .Alignment = StringAlignment.Far : .LineAlignment = StringAlignment.Far
                                Case DataGridViewContentAlignment.MiddleCenter
                                    .Alignment = StringAlignment.Center : .LineAlignment = StringAlignment.Center
                                Case DataGridViewContentAlignment.MiddleLeft
                                    .Alignment = StringAlignment.Near : .LineAlignment = StringAlignment.Center
                                Case DataGridViewContentAlignment.MiddleRight
                                    .Alignment = StringAlignment.Far : .LineAlignment = StringAlignment.Center
                                Case DataGridViewContentAlignment.TopCenter
                                    .Alignment = StringAlignment.Center : .LineAlignment = StringAlignment.Near
                                Case DataGridViewContentAlignment.TopLeft
                                    .Alignment = StringAlignment.Near : .LineAlignment = StringAlignment.Near
                                Case DataGridViewContentAlignment.TopRight
                                    .Alignment = StringAlignment.Far : .LineAlignment = StringAlignment.Near
                            End Select

                            ' Only a wrap mode of True allows wrapping; False and NotSet both draw
                            ' on a single line.
                            Select Case ColumnHeadersDefaultCellStyle.WrapMode
                                Case DataGridViewTriState.False
                                    .FormatFlags = StringFormatFlags.NoWrap
                                Case DataGridViewTriState.NotSet
                                    .FormatFlags = StringFormatFlags.NoWrap
                                Case DataGridViewTriState.True
                                    .FormatFlags = StringFormatFlags.FitBlackBox
                            End Select
                            ' HotkeyPrefix None draws an ampersand in a caption as a literal
                            ' character rather than as an underline marker.
                            .HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
                            .Trimming = StringTrimming.None
                        End With

                        With Me.ColumnHeadersDefaultCellStyle
                            If e.RowIndex > 0 Then 'right align
                                If Columns(e.ColumnIndex).ValueType.ToString.Contains("System.Decimal") Or Columns(e.ColumnIndex).ValueType.ToString.Contains("System.Integer") Then
                                    With sf
                                        .Alignment = StringAlignment.Center
                                        .LineAlignment = StringAlignment.Center
                                    End With
                                End If
                            End If
                            ' Column names in ListOfBoldHeads get a bold copy of ColHeades.Font at
                            ' the same size; a new font and brush are created on each paint.
                            If IsPresentInList(Me.Columns(e.ColumnIndex).Name.ToString, Me.ColHeades.ListOfBoldHeads) Then
                                Dim faceFont As Font = New Font(ColHeades.Font.FontFamily, ColHeades.Font.Size, FontStyle.Bold, GraphicsUnit.Point)
                                g.DrawString(e.Value.ToString, faceFont, New SolidBrush(cellStyleForeColor), e.CellBounds, sf)
                            Else
                                g.DrawString(e.Value.ToString, ColHeades.Font, New SolidBrush(cellStyleForeColor), e.CellBounds, sf)
                            End If

                        End With
                    End Using
                    ' Set after drawing so the base header text does not appear on top of the
                    ' custom one.
                    e.Handled = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' A column two pixels wide or narrower has its sort mode forced to Programmatic and the
        ''' base notification is skipped, so clicking its header cannot start an automatic sort on a
        ''' column the styling code treats as hidden.
        ''' </summary>
        Protected Overrides Sub OnColumnSortModeChanged(ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
            If e.Column.Width <= 2 Then
                e.Column.SortMode = DataGridViewColumnSortMode.Programmatic
                Return
            End If
            MyBase.OnColumnSortModeChanged(e)
        End Sub
        'for column-sort-button with/without Me.ColHeades.ApplyCustom
        Private Sub PaintSortIcon(ByVal e As DataGridViewCellPaintingEventArgs)
            ' Draws a filled triangle for a column sorted ascending (pointing up) or descending
            ' (pointing down), near the header's right edge. Columns 2 pixels wide or less get
            ' none. Any drawing error is swallowed.
            Try
                If e.ColumnIndex >= 0 And e.RowIndex < 0 Then
                    If Columns(e.ColumnIndex).Width <= 2 Then Return
                    Dim brushColor As Color
                    ' The glyph colour is ColHeades.ForeColor unless RowHeades.ForeColorApply is
                    ' set, in which case RowHeades.ForeColor is used; the same rule recurs in
                    ' every icon painter below.
                    brushColor = Me.ColHeades.ForeColor
                    If RowHeades.ForeColorApply Then brushColor = RowHeades.ForeColor
                    Select Case Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
                        Case SortOrder.Ascending, SortOrder.Descending
                            Dim g As Graphics = e.Graphics
                            Dim sm As SmoothingMode = g.SmoothingMode
                            g.SmoothingMode = SmoothingMode.AntiAlias
                            ' The glyph box is 10x6, placed 4 pixels in from the right and centred
                            ' vertically. Example: cell X=100, width 80, height 24 gives box
                            ' X=166, Y=cell top+9.
                            Dim r As Rectangle = e.CellBounds
                            r.Width = 10
                            r.Height = 6
                            r.X += e.CellBounds.Width - r.Width - 4
                            r.Y = CInt(r.Y + (e.CellBounds.Height - r.Height) / 2)
                            Dim ps() As PointF
                            If Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                                ps = {New PointF(CSng(r.X + (r.Width / 2)), CSng(r.Y)), New PointF(CSng(r.X), CSng(r.Y + r.Height)), New PointF(CSng(r.X + r.Width), CSng(r.Y + r.Height))}
                            Else
                                ps = {New PointF(CSng(r.X), CSng(r.Y)), New PointF(CSng(r.X + (r.Width / 2)), CSng(r.Y + r.Height)), New PointF(CSng(r.X + r.Width), CSng(r.Y))}
                            End If
                            Using br As Brush = New SolidBrush(brushColor)
                                g.FillPolygon(br, ps)
                            End Using
                            ' The caller's smoothing mode is restored so antialiasing does not
                            ' leak into later drawing on the same Graphics.
                            g.SmoothingMode = sm
                            ' Handled is set only when a glyph was drawn; an unsorted header keeps
                            ' the Handled value left by the earlier steps.
                            e.Handled = True
                        Case Else
                    End Select
                End If
            Catch ex As Exception

            End Try
        End Sub

        'for New-RowIndicator + EditingIcon
        Protected Overrides Sub OnCellPainting(ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
            ' Runs the header painters, then records the dirty row for the editing icon, then
            ' draws that icon. Recording comes first so the icon appears in the same paint pass as
            ' the edit that made the row dirty.
            PaintColumnHerders(e)
            PaintRowHeaders(e)
            If IsCurrentRowDirty Then
                ' The row index and dirty flag stored here are what PaintEditCellIcon compares
                ' against; they are updated only while the current row is dirty.
                If CurrentRow IsNot Nothing Then editingRowIndex = CurrentRow.Index
                isCelDirty = IsCurrentCellDirty
            End If
            PaintEditCellIcon(e)
        End Sub
        ''' <summary>
        ''' Row header cells (column -1) get the custom fill and the new-row marker only when row
        ''' headers are visible and ColHeades.ApplyCustom is set.
        ''' </summary>
        Private Sub PaintRowHeaders(ByVal e As DataGridViewCellPaintingEventArgs)
            If Me.RowHeadersVisible Then
                If Me.ColHeades.ApplyCustom Then
                    If e.ColumnIndex = -1 Then
                        PaintHeaderFillColor(e)
                        PaintNewRowIcon(e)
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Marks the new (append) row in its row header with a small star made of four crossing
        ''' lines. Selected new rows get a slightly smaller star, shifted right.
        ''' </summary>
        Private Sub PaintNewRowIcon(ByVal e As DataGridViewCellPaintingEventArgs)
            If Me.RowHeadersVisible Then
                If e.ColumnIndex = -1 Then
                    Dim g As Graphics = e.Graphics
                    Dim sm As SmoothingMode = g.SmoothingMode
                    g.SmoothingMode = SmoothingMode.AntiAlias

                    Try
                        Dim brushColor As Color
                        brushColor = Me.ColHeades.ForeColor
                        If RowHeades.ForeColorApply Then brushColor = RowHeades.ForeColor
                        If e.RowIndex >= 0 Then
                            If Me.Rows(e.RowIndex).IsNewRow Then
                                Dim r As Rectangle = e.CellBounds
                                ' The star fits a 7x8 box offset 4 pixels into the header and
                                ' centred vertically; when selected it becomes 6x7 and moves 5
                                ' more pixels right.
                                r.Width = 7
                                r.Height = 8
                                r.Offset(4, 0)
                                r.Y = CInt(((e.CellBounds.Y + (e.CellBounds.Height - r.Height) / 2)))
                                If (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
                                    r.Width -= 1
                                    r.Height -= 1
                                    r.Offset(5, 0)
                                End If
                                ' The eight points form four lines through the box: two diagonals,
                                ' a vertical through the middle and a horizontal through the
                                ' middle.
                                Dim ps As PointF() = New PointF(7) {}
                                ps(0) = New PointF(r.X, r.Y)
                                ps(1) = New PointF(r.X + r.Width, r.Y + r.Height)
                                ps(2) = New PointF(r.X + r.Width, r.Y)
                                ps(3) = New PointF(r.X, r.Y + r.Height)
                                ps(4) = New PointF(r.X + (r.Width / 2), r.Y)
                                ps(5) = New PointF(r.X + (r.Width / 2), r.Y + r.Height)
                                ps(6) = New PointF(r.X, r.Y + (r.Height / 2))
                                ps(7) = New PointF(r.X + r.Width, r.Y + (r.Height / 2))
                                g.DrawLine(New Pen(brushColor), ps(0), ps(1))
                                g.DrawLine(New Pen(brushColor), ps(2), ps(3))
                                g.DrawLine(New Pen(brushColor), ps(4), ps(5))
                                g.DrawLine(New Pen(brushColor), ps(6), ps(7))
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    ' Restored outside the Try so the caller's smoothing mode comes back even when
                    ' drawing fails.
                    g.SmoothingMode = sm
                End If
            End If
        End Sub

        ''' <summary>
        ''' Int32.MinValue means no row is being edited; no real row index can equal it, so no edit
        ''' icon is drawn.
        ''' </summary>
        Dim editingRowIndex As Integer = Int32.MinValue
        ''' <summary>
        ''' Dirty flag for the current cell, kept together with editingRowIndex for the edit icon.
        ''' </summary>
        Dim isCelDirty As Boolean = False
        ''' <summary>
        ''' Moving to a cell in another row clears the edit marker, and the dirty flag is re-read
        ''' for the new cell.
        ''' </summary>
        Protected Overrides Sub OnCurrentCellChanged(ByVal e As System.EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If Me.CurrentCell IsNot Nothing Then
                If Me.CurrentCell.RowIndex <> editingRowIndex Then editingRowIndex = Int32.MinValue
                isCelDirty = IsCurrentCellDirty
            End If
        End Sub
        ''' <summary>
        ''' Leaving a dirty cell clears the flag, so the edit icon is not kept for a cell the user
        ''' has moved off.
        ''' </summary>
        Protected Overrides Sub OnCellLeave(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellLeave(e)
            If IsCurrentCellDirty Then isCelDirty = False
        End Sub

        ''' <summary>
        ''' Draws a small pencil outline with two dots in the row header of the row being edited, as
        ''' long as its cell is dirty and ShowEditingIcon is set. It then marks the cell handled so
        ''' the base editing glyph is not drawn as well.
        ''' </summary>
        Private Sub PaintEditCellIcon(ByVal e As DataGridViewCellPaintingEventArgs)
            If ShowEditingIcon Then
                If e.ColumnIndex = -1 Then
                    If e.RowIndex = editingRowIndex AndAlso isCelDirty Then
                        Dim r As Rectangle = e.CellBounds
                        r.Width = 8
                        r.Height = 8
                        r.Offset(4, 0)
                        r.Y = e.CellBounds.Y + 4

                        ' The six points trace the pencil inside an 8x8 box 4 pixels from the
                        ' header's left and top edges.
                        Dim ps() As PointF = {New PointF(r.X + 8, r.Y), New PointF(r.X + 5, r.Y + 5), _
                            New PointF(r.X + 5, r.Y + 9), New PointF(r.X + 7, r.Y + 6), _
                            New PointF(r.X + 8, r.Y + 2), New PointF(r.X + 9, r.Y + 1)}

                        Dim brushColor As Color
                        brushColor = Me.ColHeades.ForeColor
                        If RowHeades.ForeColorApply Then brushColor = RowHeades.ForeColor
                        Using b As New SolidBrush(brushColor)
                            Dim aFormat As New StringFormat
                            aFormat.Alignment = StringAlignment.Near
                            aFormat.LineAlignment = StringAlignment.Near
                            ' The ".." is drawn 3 pixels left of and 1 pixel above the pencil box
                            ' with an 8-point Arial font created on each paint.
                            e.Graphics.DrawString("..", New Font("Arial", 8), b, r.X - 3, r.Y - 1, aFormat)
                        End Using

                        Using p As New Pen(brushColor)
                            e.Graphics.DrawPolygon(p, ps)
                        End Using
                        e.Handled = True
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds an ImageList from a comma-separated list of picture names and makes it
        ''' ColHeades.HeadsImageList, which PaintColumnImages then prefers over file lists. An empty
        ''' string leaves the current list unchanged.
        ''' </summary>
        Public Sub MakeColHeadImageList(ByVal LstAsImgString As String)
            ''ListOfImageFiles "slogan.jpg,close_XP.bmp,CALC4.ICO"
            If LstAsImgString = "" Then Return
            Dim FaceImages As New System.Windows.Forms.ImageList
            'get the heads size
            With FaceImages
                ' Each image is sized two-thirds as wide as the header is high. Example: a
                ' 24-pixel header gives 16x24 images; ImageList resizes every added image to that
                ' size.
                .ImageSize = New System.Drawing.Size(CInt(ColumnHeadersHeight * 0.6666666666666666), ColumnHeadersHeight)
            End With

            Dim aList() As String = LstAsImgString.Split(","c)
            Dim ImageFile As String = ""
            Dim j As Integer
            For j = 0 To UBound(aList)
                ImageFile = aList(j).ToString.Trim
                ' Each name is resolved with the GetPicPATH helper; a name that resolves to an
                ' empty path is skipped, so the positions of later images move up by one.
                ImageFile = ZENVAREX.Images.GetPicPATH(ImageFile)
                If ImageFile <> "" Then FaceImages.Images.Add(Image.FromFile(ImageFile))
            Next
            ' The list is matched by DisplayIndex, so image n belongs to the column shown in
            ' position n.
            ColHeades.HeadsImageList = FaceImages
        End Sub
        'IMPORTANT---------------------------------------------------------------------------------------------------------------
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' The whole surface is cleared to BackgroundColor before the base paint, so nothing
            ' from the parent or from an earlier frame shows through gaps in the grid.
            e.Graphics.Clear(Me.BackgroundColor)
            MyBase.OnPaint(e)
            e.Dispose()
            ' With DisplayColsRearrangeAlways set, the DisplayList order is applied again after
            ' every paint, so user column drags are undone on the next repaint.
            If Me.ColDisplay.DisplayColsRearrangeAlways Then ReArrangeCols()
        End Sub

        ''' <summary>
        ''' User background image, drawn stretched over the grid bounds in PaintBackground after any
        ''' transparent background.
        ''' </summary>
        Dim m_Image As System.Drawing.Image
        <Description("Set Background Image"), Category("Background"), DefaultValue(GetType(Image), "Nothing")> _
        Public Property BackImage() As System.Drawing.Image
            Get
                Return m_Image
            End Get
            Set(ByVal value As System.Drawing.Image)
                m_Image = value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Choosing a style other than BackColor makes the background copy the parent (see
        ''' PaintTransparentBackground). Changing the style discards the cached bitmap so it is
        ''' rebuilt on the next paint.
        ''' </summary>
        <DefaultValue(GetType(eBackColorStyle), "BackColor")> _
        Public Property BackColorStyle() As eBackColorStyle
            Get
                Return BackColorStyle_v
            End Get
            Set(ByVal value As eBackColorStyle)
                If BackColorStyle_v = value Then Return
                BackColorStyle_v = value
                ' The cached bitmap was made for the previous style, so it is disposed and left
                ' Nothing until PaintBackground creates a new one.
                If _BackImage IsNot Nothing Then
                    _BackImage.Dispose()
                    _BackImage = Nothing
                End If
                Me.Invalidate()
            End Set
        End Property
        Dim BackColorStyle_v As eBackColorStyle = eBackColorStyle.BackColor
        ''' <summary>
        ''' The cached background bitmap has the control's size, so any resize disposes it and
        ''' PaintBackground rebuilds it at the new size.
        ''' </summary>
        Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
            MyBase.OnResize(e)

            If _BackImage IsNot Nothing Then
                _BackImage.Dispose()
                _BackImage = Nothing
            End If
            Invalidate()
        End Sub

        ''' <summary>
        ''' Cached image of the parent's appearance behind the grid, created lazily in
        ''' PaintBackground and disposed on resize, on a style change and in Dispose.
        ''' </summary>
        Dim _BackImage As Bitmap
        ''' <summary>
        ''' Paints what the parent shows behind the grid onto the given Graphics. It does nothing
        ''' without a parent or when the style is BackColor. Transparent draws the parent only;
        ''' FullTransparent also draws the parent's full image on top at the origin.
        ''' </summary>
        Protected Sub PaintTransparentBackground(ByVal graphics As Graphics, ByVal clipRect As Rectangle)
            If (Parent Is Nothing) Then Return
            Select Case BackColorStyle
                Case eBackColorStyle.BackColor
                    Return
                Case eBackColorStyle.FullTransparent, eBackColorStyle.Transparent
                Case Else
                    Return
            End Select
            Dim e As New PaintEventArgs(graphics, clipRect)
            ' The DrawJustMyParent helper draws the immediate parent; the result lands in the
            ' cached bitmap, not on screen.
            ZENVAREX.Images.DrawJustMyParent(Me, e.Graphics, Nothing)
            If BackColorStyle = eBackColorStyle.FullTransparent Then
                Dim parentImage As Bitmap = ZENVAREX.Images.GetMyParentAll(Me)
                e.Graphics.DrawImageUnscaled(parentImage, 0, 0)
            End If
            e.Dispose()
        End Sub
        ''' <summary>
        ''' Layers the background: base background, then the cached parent image for transparent
        ''' styles, then the user BackImage, then the border and the design-time preview. Each layer
        ''' draws over the one before.
        ''' </summary>
        Protected Overrides Sub PaintBackground(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal gridBounds As System.Drawing.Rectangle)
            MyBase.PaintBackground(graphics, clipBounds, gridBounds)
            If BackColorStyle <> eBackColorStyle.BackColor Then
                ' The parent is captured only once per cached bitmap. Example: with a transparent
                ' style, the first paint renders the parent into a Width x Height bitmap and later
                ' paints reuse it until a resize or style change.
                If _BackImage Is Nothing Then
                    'Make background image using the DataGridView background
                    _BackImage = New Bitmap(Me.Width, Me.Height)
                    Using g As Graphics = System.Drawing.Graphics.FromImage(_BackImage)
                        g.Clear(Color.Transparent)
                        PaintTransparentBackground(g, Me.ClientRectangle)
                    End Using
                End If
                ' Drawn unscaled at the control origin, because the bitmap was rendered at exactly
                ' the control's size.
                graphics.DrawImageUnscaled(_BackImage, 0, 0)
            End If
            If Not BackImage Is Nothing Then 'user defined image
                graphics.DrawImage(Me.BackImage, gridBounds)
            End If
            ' The border is painted after the images so it stays visible over them; the
            ' design-time preview is drawn last.
            PaintBorder(graphics)
            drawDesignTime(graphics)
        End Sub

        ''' <summary>
        ''' In the designer only, draws a mock header cell, a highlighted row and a tips block, so
        ''' the header, highlighter and related settings can be seen without data. It also re-runs
        ''' SetSummaryRow.
        ''' </summary>
        Private Sub drawDesignTime(ByVal g As Graphics)
            If Me.DesignMode Then
                ' r1 is the row-header mock at the top-left. With row headers hidden it becomes
                ' empty and the column mock starts one pixel from the left edge.
                Dim r1 As New Rectangle(1, 1, Me.RowHeades.HeadersWidth, Me.ColHeades.HeadersHeight)
                If Not Me.RowHeades.HeadersVisible Then r1 = Rectangle.Empty
                ' The column-header mock is 100 pixels wide, starting one pixel right of r1.
                ' Example: RowHeades.HeadersWidth 41 puts it at X=43.
                Dim r2 As New Rectangle(r1.X + r1.Width + 1, r1.Y, 100, Me.ColHeades.HeadersHeight)
                If Me.ColHeades.HeadersVisible Then
                    'draw column header background color
                    If Me.RowHeades.HeadersVisible Then Me.ColHeades.FillColor.PaintFill(g, r1, Me.ColHeades.BackColor, True)
                    Me.ColHeades.FillColor.PaintFill(g, r2, Me.ColHeades.BackColor, True)
                    'draw header border
                    Using p As New Pen(Me.ColHeades.HeaderGridColor, 1.0F)
                        If Me.RowHeades.HeadersVisible Then g.DrawRectangle(p, r1)
                        g.DrawRectangle(p, r2)
                    End Using
                    'draw header text
                    Using b As New SolidBrush(Me.ColHeades.ForeColor)
                        g.DrawString(" Col1" & IIf(Not Me.ColHeades.HeadersVisible, " (Hide)", ""), Me.ColHeades.Font, b, r2)
                    End Using
                    'adjust header location
                    r1.Y += r1.Height + 1 : r2.Y += r2.Height + 1
                End If
                ' The mock selected row uses the highlighter's custom colour in Custom mode and
                ' the system highlight colour otherwise, matching what HighlighterChanged applies
                ' at run time.
                If Me.Highlighter.ColorMode = eColorSourceMode.Custom Then
                    'draw CustomColor
                    Using b As New SolidBrush(Me.Highlighter.HighlightColor)
                        'draw rowheader background color
                        If Me.RowHeades.HeadersVisible Then Me.ColHeades.FillColor.PaintFill(g, r1, Me.ColHeades.BackColor, True)
                        g.FillRectangle(b, r2)
                    End Using
                Else
                    'draw SystemHighlight
                    Using b As New SolidBrush(SystemColors.Highlight)
                        'draw rowheader background color
                        If Me.RowHeades.HeadersVisible Then g.FillRectangle(New SolidBrush(Me.ColHeades.BackColor), r1)
                        g.FillRectangle(b, r2)
                    End Using
                End If
                'draw rowheader border
                If Me.RowHeades.HeadersVisible Then g.DrawRectangle(System.Drawing.Pens.Silver, r1)
                g.DrawRectangle(System.Drawing.Pens.Silver, r2)
                If Me.Highlighter.ColorMode = eColorSourceMode.Custom Then
                    'draw CustomText
                    Using b As New SolidBrush(Me.Highlighter.ForeColor)
                        Using s As New StringFormat
                            s.Alignment = StringAlignment.Near
                            s.LineAlignment = StringAlignment.Center
                            s.FormatFlags = StringFormatFlags.NoClip
                            g.DrawString("Highlighter/" & Me.Highlighter.ColorMode.ToString & IIf(Not Me.Highlighter.ModeOn, " (Hide)", ""), New Font("Arial", 8), b, r2, s)
                        End Using
                    End Using
                Else
                    'draw SystemHighlightText
                    Using b As New SolidBrush(SystemColors.HighlightText)
                        Using s As New StringFormat
                            s.Alignment = StringAlignment.Near
                            s.LineAlignment = StringAlignment.Center
                            s.FormatFlags = StringFormatFlags.NoClip
                            g.DrawString("Highlighter/" & Me.Highlighter.ColorMode.ToString & IIf(Not Me.Highlighter.ModeOn, " (Hide)", ""), New Font("Arial", 8), b, r2, s)
                        End Using
                    End Using
                End If

                ' The tips list the current values of three settings next to the value named for
                ' each.
                Dim desc As String = "Tips: (current)" & Chr(13) & Chr(10)
                desc += "RowHeades.HeightResizeable = False (" & Me.RowHeades.HeightResizeable.ToString & ")" & Chr(13) & Chr(10)
                desc += "ColHeades.WidthResizable = False (" & Me.ColHeades.WidthResizable.ToString & ")" & Chr(13) & Chr(10)
                desc += "ColDisplay.SortMode = eDvgColSorting.NoSortAllCols (" & Me.ColDisplay.SortMode.ToString & ")" & Chr(13) & Chr(10)
                Using b As New SolidBrush(DesigntimeBrush)
                    g.DrawString(desc, New Font("Arial", 8), b, New PointF(10, CSng(Me.ClientRectangle.Height / 2)))
                End Using
                ' Design-time painting also refreshes the summary row, so its panel and border
                ' follow design changes.
                SetSummaryRow()
            End If
        End Sub

        ''' <summary>
        ''' Colour of the design-time tips text; changing it repaints only in the designer.
        ''' </summary>
        Dim DesigntimeBrush_v As Color = Color.Green
        <DefaultValue(GetType(Color), "Green")> _
        Public Property DesigntimeBrush() As Color
            Get
                Return DesigntimeBrush_v
            End Get
            Set(ByVal value As Color)
                DesigntimeBrush_v = value
                If Me.DesignMode Then Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Border settings; BorderChanged maps their style onto the base BorderStyle, and Custom
        ''' borders are drawn by PaintBorder.
        ''' </summary>
        Dim Border_v As New BorderManagerNoClipBy
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property Border() As BorderManagerNoClipBy
            Get
                Return Border_v
            End Get
            Set(ByVal value As BorderManagerNoClipBy)
                Border_v = value
            End Set
        End Property

        ''' <summary>
        ''' None and Custom both clear the base border, because a Custom border is painted by
        ''' Border.OnPaint itself. Each base value is written only when it differs, to avoid
        ''' needless re-layout.
        ''' </summary>
        Private Sub BorderChanged()
            Select Case Border.BorderStyle
                Case eBorderStyle.FixedSingle
                    If Me.BorderStyle <> Windows.Forms.BorderStyle.FixedSingle Then MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Case eBorderStyle.Fixed3D
                    If Me.BorderStyle <> Windows.Forms.BorderStyle.Fixed3D Then MyBase.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
                Case eBorderStyle.None, eBorderStyle.Custom
                    If Me.BorderStyle <> Windows.Forms.BorderStyle.None Then MyBase.BorderStyle = Windows.Forms.BorderStyle.None
            End Select

            ' Refresh repaints at once so the new border and client area show immediately.
            Me.Refresh()
            Me.Invalidate()
        End Sub
        ''' <summary>
        ''' Writes are discarded; the base border is set only through the Border object.
        ''' </summary>
        <Browsable(False)> Shadows Property BorderStyle() As Windows.Forms.BorderStyle
            Get
                Return MyBase.BorderStyle
            End Get
            Set(ByVal value As Windows.Forms.BorderStyle)
            End Set
        End Property
        ''' <summary>
        ''' Custom borders are painted by the Border object inside the client rectangle. A
        ''' borderless grid gets a red dashed outline in the designer only, so it can still be found
        ''' on the form.
        ''' </summary>
        Private Sub PaintBorder(ByVal g As Graphics)
            If Border.BorderStyle = eBorderStyle.None Then
                If Not Me.DesignMode Then Return
                Dim rect As Rectangle = Me.ClientRectangle
                ' Width and Height are reduced by one because DrawRectangle draws one pixel beyond
                ' the rectangle's right and bottom edges; without this those edges would fall
                ' outside the client area.
                rect.Width -= 1
                rect.Height -= 1

                Using p As New Pen(Brushes.Red, 1)
                    p.DashStyle = DashStyle.Dash
                    g.DrawRectangle(p, rect)
                End Using
            ElseIf Border.BorderStyle = eBorderStyle.Custom Then
                Dim rect As Rectangle = Me.ClientRectangle
                rect.Width -= 1
                rect.Height -= 1
                ' Corners are passed as zero, so the custom border is drawn square.
                Border.OnPaint(g, rect, New CornersProperty(0), Me.Enabled)
            End If
        End Sub

        ''' <summary>
        ''' Adds a MaskedTextColumn bound to ColumnName, replacing any column of that name, and
        ''' returns it.
        ''' </summary>
        Public Function AddMask(ByVal ColumnName As String, ByVal HeaderText As String, ByVal MaskStr As String) As MaskedTextColumn
            ' Removing first lets the method be called again for the same name without the
            ' collection rejecting a duplicate.
            If IsColPresent(ColumnName) = True Then Columns.Remove(ColumnName)
            Dim oCol As New MaskedTextColumn(MaskStr)
            Dim iPos As Integer
            Dim tPos As Integer
            With oCol
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
            End With
            Columns.Add(oCol)
            'index is 'the current index position in array of display-columns
            'tpos is 'the position of column in array of display-columns we needed
            Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
            ' tPos is the last index of DisplayList. iPos stops at the first entry containing
            ' ColumnName as a substring, or at tPos if none does. Example: DisplayList
            ' "Code,Name,Qty" and ColumnName "Name" give tPos=2 and iPos=1, so Columns(2) gets
            ' DisplayIndex 1.
            tPos = UBound(aList)
            iPos = 0
            While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                iPos = iPos + 1
            End While
            'Insert the column at the selected position
            Me.Columns(tPos).DisplayIndex = iPos
            Return oCol
        End Function
        'Add Image
        Dim ColImageFieldList_v As String = ""
        ''Column name(s) for field that store(s) the image file path.(comma-sep)
        ''
        ''            eg: 
        ''                Col: Img1
        ''                Fld: Img1File
        ''                ColDisplay.DisplayList: Img1,ItemName,Gprice
        ''                ColDisplay.ImageColList: Img1
        ''                ColImageFieldList: Img1File
        ''
        ''Col/Fld-name-order separated by comma must be same in ColDisplay.ImageColList: and ColImageFieldList()
        <Category("ColDisplay"), DefaultValue("")> _
        Public Property ColImageFieldList() As String
            Get
                ' Comma-separated field names that hold image file paths, paired by position with
                ' ColDisplay.ImageColList as the example above shows.
                Return ColImageFieldList_v
            End Get
            Set(value As String)
                ColImageFieldList_v = value
                ' Changing the list re-runs the data-source layout so the image columns are set up
                ' again with the new pairing.
                OnDataSourceChanged(New EventArgs)
            End Set
        End Property
        'the image columns added by ColImageInsert
        Dim ColImagesArray_v() As DataGridViewImageColumn = Nothing
        ''' <summary>
        ''' Each layout pass inserts those of these columns not yet in the grid at index 1.
        ''' </summary>
        Property ColImagesArray() As DataGridViewImageColumn()
            Get
                Return ColImagesArray_v
            End Get
            Set(value() As DataGridViewImageColumn)
                ColImagesArray_v = value
            End Set
        End Property

        'to add image column
        Public Sub ColImageInsert(ByVal imgColNm As String, ByVal insAt As Integer)
            ' Creates a plain image column and inserts it through the overload below.
            Dim imgCol As New DataGridViewImageColumn
            ColImageInsert(imgCol, imgColNm, insAt)
        End Sub
        'to add a designed image column
        Public Sub ColImageInsert(ByVal imgCol As DataGridViewImageColumn, ByVal imgColNm As String, ByVal insAt As Integer)
            ' Sets up and inserts an image column and remembers it in ColImagesArray, so later
            ' layout passes put it back if the column list was rebuilt.
            With imgCol
                ' A column without an image gets the WHITE resource, so empty cells show that
                ' image rather than the default placeholder.
                If .Image Is Nothing Then .Image = My.Resources.WHITE
                .Name = imgColNm
                .HeaderText = ""
                ' The header text is cleared and images are zoomed to fit the cell without
                ' distortion.
                .ImageLayout = DataGridViewImageCellLayout.Zoom
            End With
            'Insert the column at the selected position.
            If insAt > (ColumnCount - 1) Then
                ' An insertion index past the last column puts the column first instead. Example:
                ' with 5 columns, insAt 9 inserts at 0 and insAt 3 inserts at 3.
                Me.Columns.Insert(0, imgCol)
            Else
                Me.Columns.Insert(insAt, imgCol)
            End If

            ' Grows the array by one and stores the column in the new last slot. Example: Nothing
            ' becomes a 1-element array; a 2-element array becomes 3 elements with the new column
            ' at index 2.
            ReDim Preserve ColImagesArray(If(ColImagesArray Is Nothing, 0, ColImagesArray.Length))
            ColImagesArray.SetValue(imgCol, ColImagesArray.Length - 1)
        End Sub

        ''' <summary>
        ''' Adds a bound image column with a fixed width and layout, replacing any same-named
        ''' column, then places it by DisplayList and applies the width from WidthList.
        ''' </summary>
        Public Function AddImageCol(ByVal ColumnName As String, ByVal HeaderText As String, ByVal ColWidth As Integer, ByVal ImageLayout As DataGridViewImageCellLayout, ByVal imgFileForInit As String) As DataGridViewImageColumn
            If IsColPresent(ColumnName) = True Then Columns.Remove(ColumnName)
            Dim oCol As New DataGridViewImageColumn
            Dim iPos As Integer
            Dim tPos As Integer
            With oCol
                .DataPropertyName = ColumnName
                .Name = ColumnName
                ' An initial image file is resolved with the GetPicPATH helper and loaded from
                ' disk; an empty name uses the WHITE resource.
                If imgFileForInit.Length > 0 Then
                    .Image = System.Drawing.Image.FromFile(ZENVAREX.Images.GetPicPATH(imgFileForInit))
                Else
                    .Image = My.Resources.WHITE
                End If
                .HeaderText = HeaderText
                .ImageLayout = ImageLayout
                .Width = ColWidth
            End With
            Columns.Add(oCol)
            'index is 'the current index position in array of display-columns
            'tpos is 'the position of column in array of display-columns we needed
            Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
            tPos = UBound(aList)
            iPos = 0
            While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                iPos = iPos + 1
            End While
            'Insert the column at the selected position
            Me.Columns(tPos).DisplayIndex = iPos
            ' The WidthList entry at the list position (iPos) replaces the width just set, when
            ' that entry can be read.
            ResetColWidthByAdd(tPos, iPos)
            Return oCol
        End Function
        Public Function AddImageCol(ByVal ColumnName As String, ByVal HeaderText As String, ByVal ColWidth As Integer, ByVal ImageLayout As DataGridViewImageCellLayout) As DataGridViewImageColumn
            Return AddImageCol(ColumnName, HeaderText, ColWidth, ImageLayout, "")
        End Function
        Public Function AddImageCol(ByVal ColumnName As String, ByVal HeaderText As String, ByVal ColWidth As Integer) As DataGridViewImageColumn
            Return AddImageCol(ColumnName, HeaderText, ColWidth, DataGridViewImageCellLayout.Zoom)
        End Function
        Public Function AddImageCol(ByVal ColumnName As String, ByVal ColWidth As Integer) As DataGridViewImageColumn
            Return AddImageCol(ColumnName, "", ColWidth, DataGridViewImageCellLayout.Zoom)
        End Function
        ''' <summary>
        ''' The shortest overload makes a 10-pixel, untitled, zoomed image column.
        ''' </summary>
        Public Function AddImageCol(ByVal ColumnName As String) As DataGridViewImageColumn
            Return AddImageCol(ColumnName, "", 10, DataGridViewImageCellLayout.Zoom)
        End Function
        ''' <summary>
        ''' Sets a column's width from the WidthList entry at a given list position. Negative values
        ''' are ignored, and any error (a short list, an index past the columns, an invalid width)
        ''' leaves the width unchanged.
        ''' </summary>
        Private Sub ResetColWidthByAdd(ByVal colPosition As Integer, ByVal positionInArray As Integer)
            Dim acIndex As Integer
            Dim dcIndex As Integer
            acIndex = colPosition
            dcIndex = positionInArray

            If Me.ColDisplay.WidthList.Length > 0 Then
                Dim cWd As Integer = 0
                Dim aList() As String = Me.ColDisplay.WidthList.Split(","c)
                Try
                    ' Val reads the leading number and gives 0 for text. Example: WidthList "80,
                    ' 120,60" with positionInArray 1 gives 120 for Columns(colPosition).
                    cWd = CInt(Val(aList(dcIndex).ToString()))
                    If cWd < 0 Then Exit Sub
                    Me.Columns(acIndex).Width = cWd
                Catch ex As Exception

                End Try
            End If
        End Sub

        ''' <summary>
        ''' Set once the formatting pass has reached the last row; afterwards doItForExport returns
        ''' at once, so the pass runs at most once per grid instance.
        ''' </summary>
        Dim bDoneOnce As Boolean = False
        Dim bPreparingExport As Boolean = False
        ''' <summary>
        ''' Runs OnCellFormatting for every cell of every row, not just the rows on screen. Image
        ''' tags, conditional styles and banding are then applied to the rows an export reads.
        ''' </summary>
        Friend Sub doItForExport()
            If bDoneOnce Then Exit Sub
            bPreparingExport = True
            For Each Rw As DataGridViewRow In Me.Rows

                For Each celGrid As DataGridViewCell In Rw.Cells
                    Dim e As New DataGridViewCellFormattingEventArgs(celGrid.ColumnIndex, celGrid.RowIndex, celGrid.Value, celGrid.ValueType, celGrid.Style)
                    OnCellFormatting(e)
                    ' True only while the cells of the last row are processed, so the flag ends up
                    ' set once the loop finishes.
                    bDoneOnce = (Me.RowCount = celGrid.RowIndex + 1)
                Next
            Next
            bPreparingExport = False
        End Sub

        ''' <summary>
        ''' Formatting pipeline for each data cell: image path handling, then conditional
        ''' formatting, then visual banding, and finally the base call. The base call raises the
        ''' CellFormatting event, so handlers see the value and style already changed here.
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            ' Header cells (row index -1) are left to the base grid and get none of the processing
            ' below.
            If e.RowIndex <= -1 Then Return
            'this is a little bit wrong here. Only effect to-be-visible rows, not all rows
            If Me.ColDisplay.ImageBsFieldList.Length > 0 And Me.ColDisplay.ImageColList.Length > 0 Then
                ' ImageColList and ImageBsFieldList pair by position. Example: ImageColList "Img1"
                ' with ImageBsFieldList "Img1File" shows, in Img1, the picture whose path is in
                ' the same row's Img1File cell.
                Dim aBSColList() As String = Me.ColDisplay.ImageBsFieldList.Split(","c)
                Dim aColList() As String = Me.ColDisplay.ImageColList.Split(","c)
                Dim i As Integer
                For i = 0 To UBound(aColList)
                    If i > UBound(aBSColList) Then
                        Exit For
                    Else
                        ' Only the list entry whose name matches the cell's column does anything;
                        ' the matching is case-insensitive but not trimmed.
                        If aColList(i).ToString.ToLower = Me.Columns(e.ColumnIndex).Name.ToString.ToLower Then
                            Dim col As String = aBSColList(i)
                            Dim BckImgFile As String = ""
                            '=================================================================================
                            If IsDBNull(Me.Rows(e.RowIndex).Cells(col).Value) Then
                                ' A DBNull path clears the cell's Tag, so no stale path from an
                                ' earlier value remains.
                                MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = Nothing
                            Else
                                'this is a small checking for the existance.....
                                BckImgFile = Me.Rows(e.RowIndex).Cells(col).Value.ToString
                                ' Blank paths and (below) paths without a jpg, jpeg, bmp, gif or
                                ' png extension skip this pairing and go on to the next entry.
                                If ModuleSystem.IsEmpty(BckImgFile.Trim) Then Continue For
                                '=================================================================================
                                Dim ext As String = _
                                oLIB.Files.JustExt(BckImgFile, False)
                                Dim IsValid As Boolean = False
                                IsValid = oLIB.VFP.IsInList(ext.ToLower, ".jpg,.jpeg,.bmp,.gif,.png")
                                '=================================================================================
                                If IsValid = False Then Continue For
                                ' The raw path is kept in the cell's Tag even if it cannot be
                                ' resolved; it is cleared only when GetPicPATH returns nothing.
                                Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = BckImgFile
                                If BckImgFile.Length > 0 Then
                                    BckImgFile = ZENVAREX.Images.GetPicPATH(BckImgFile)
                                    If ModuleSystem.IsEmpty(BckImgFile) = False Then
                                        ' The image is loaded from disk into the formatted value
                                        ' on every formatting call for the cell; the cell's stored
                                        ' value is left as it is.
                                        e.Value = Image.FromFile(BckImgFile)
                                    Else
                                        MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = Nothing
                                    End If
                                Else
                                    MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = Nothing
                                End If
                                Exit For
                            End If
                        End If
                    End If
                Next
            Else
                ' Without an image column list, only the path-field cells themselves get their Tag
                ' set.
                setTagImageFileNameForNoImageCell(e)
            End If
            ' Conditional formatting runs after image handling and before banding, so a banding
            ' colour can replace a conditional back colour in the same cell.
            OnConditionalCellFormatting(e)
            OnVisualSeparator(e)
            MyBase.OnCellFormatting(e)
        End Sub

        ''' <summary>
        ''' For a column named in ImageBsFieldList, stores the image path held in the cell's own row
        ''' under that field name in the cell's Tag. A DBNull value clears the Tag, and blank or
        ''' non-image paths leave the Tag unchanged.
        ''' </summary>
        Private Sub setTagImageFileNameForNoImageCell(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            If ModuleSystem.IsEmpty(Me.ColDisplay.ImageBsFieldList) Then Return
            Dim aBSColList() As String = Me.ColDisplay.ImageBsFieldList.Split(","c)
            Dim i As Integer
            For i = 0 To UBound(aBSColList)
                If i > UBound(aBSColList) Then
                    Exit For
                Else
                    If aBSColList(i).ToString.ToLower = Me.Columns(e.ColumnIndex).Name.ToString.ToLower Then
                        Dim col As String = aBSColList(i)
                        Dim BckImgFile As String = ""
                        If IsDBNull(Me.Rows(e.RowIndex).Cells(col).Value) Then
                            MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = Nothing
                        Else
                            BckImgFile = Me.Rows(e.RowIndex).Cells(col).Value.ToString
                            If ModuleSystem.IsEmpty(BckImgFile.Trim) Then Continue For
                            Dim ext As String = _
                            oLIB.Files.JustExt(BckImgFile, False)
                            Dim IsValid As Boolean = False
                            IsValid = oLIB.VFP.IsInList(ext.ToLower, ".jpg,.jpeg,.bmp,.gif,.png")
                            If IsValid = False Then Continue For
                            MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = BckImgFile
                            Exit For
                        End If
                    End If
                End If
            Next
        End Sub

        'conditional formatting driven by a hidden condition column
        Private Sub forHiddenCellFormatting(ByVal condCol As DGV.ConditionColumn, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            ' Applies conditional styles to cells of a row when the condition field is hidden: the
            ' test uses the hidden field's value in the same row, but the styles go to the cells
            ' listed in FieldListOfRow.
            Dim condValue As Object = e.Value
            ' Only cells whose column name is in FieldListOfRow are affected, so each listed cell
            ' applies the styles as it is formatted.
            If oLIB.VFP.IsInList(Columns(e.ColumnIndex).Name.ToLower, condCol.FieldListOfRow.ToLower) Then
                condValue = Rows(e.RowIndex).Cells(condCol.FieldName).Value
                ' A DBNull condition value applies no style; NullStyle is handled only in the
                ' visible-column path of OnConditionalCellFormatting.
                If Not IsDBNull(condValue) Then
                    For Each condStyle As DGV.ConditionalStyle In condCol.Conditions
                        ' Conditions with empty text are skipped. Every matching condition is
                        ' applied in collection order, so a later match overrides colours and
                        ' fonts set by an earlier one.
                        If condStyle.Condition.ToString.Length > 0 Then
                            If condStyle.IsConditioned(condValue, e) Then
                                ' The listed fields are narrowed to those present in the grid. If
                                ' none are present the full list is kept, and a lookup of a
                                ' missing name then fails and stops the formatting of this
                                ' condition column.
                                Dim rowFields() As String = condCol.FieldListOfRow.Split(","c)
                                If rowFields.Length > 0 Then
                                    Dim presentFields As String = ""
                                    For k As Integer = 0 To rowFields.Length - 1
                                        If IsColPresent(rowFields(k)) Then presentFields += IIf(presentFields.Length > 0, ",", "") + rowFields(k)
                                    Next
                                    If presentFields.Length > 0 Then rowFields = presentFields.Split(","c)
                                End If
                                If condStyle.ForeColor <> Color.Empty Then
                                    ' Row applies to the row's default style, Cell to this
                                    ' formatting call's style only, and CellList or List to the
                                    ' stored style of each listed cell; ForeColorSelectSame also
                                    ' keeps that colour when the cell is selected.
                                    If condStyle.ForeColorApply = eDGVCondApply.Row Then
                                        Rows(e.RowIndex).DefaultCellStyle.ForeColor = condStyle.ForeColor
                                        If condStyle.ForeColorSelectSame Then Rows(e.RowIndex).DefaultCellStyle.SelectionForeColor = condStyle.ForeColor
                                    ElseIf condStyle.ForeColorApply = eDGVCondApply.Cell Then
                                        e.CellStyle.ForeColor = condStyle.ForeColor
                                        If condStyle.ForeColorSelectSame Then e.CellStyle.SelectionForeColor = condStyle.ForeColor
                                    ElseIf condStyle.ForeColorApply = eDGVCondApply.CellList OrElse condStyle.ForeColorApply = eDGVCondApply.List Then
                                        For k As Integer = 0 To rowFields.Length - 1
                                            Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.ForeColor = condStyle.ForeColor
                                            If condStyle.ForeColorSelectSame Then Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.SelectionForeColor = condStyle.ForeColor
                                        Next
                                    End If
                                End If
                                If condStyle.BackColor <> Color.Empty Then
                                    If condStyle.BackColorApply = eDGVCondApply.Row Then
                                        ' Back colours pass through the Dimmer helper with the
                                        ' condition's ABackDimmer value before they are applied;
                                        ' the apply targets follow the same Row, Cell and List
                                        ' rules as the fore colour.
                                        Rows(e.RowIndex).DefaultCellStyle.BackColor = ModuleSystem.Dimmer(condStyle.BackColor, condStyle.ABackDimmer)
                                    ElseIf condStyle.BackColorApply = eDGVCondApply.Cell Then
                                        e.CellStyle.BackColor = ModuleSystem.Dimmer(condStyle.BackColor, condStyle.ABackDimmer)
                                    ElseIf condStyle.BackColorApply = eDGVCondApply.CellList OrElse condStyle.BackColorApply = eDGVCondApply.List Then
                                        For k As Integer = 0 To rowFields.Length - 1
                                            Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.BackColor = ModuleSystem.Dimmer(condStyle.BackColor, condStyle.ABackDimmer)
                                        Next
                                    End If
                                End If
                                ' A new font is built only when size, bold, italic or strikeout is
                                ' requested. Example: Bold, Italic and StrikeOut together give
                                ' Bold Or Italic Or Strikeout at the cell font's size, or at
                                ' FontSize when it is above zero.
                                Dim bFontChanged As Boolean = False
                                Dim fntSize As Single = e.CellStyle.Font.Size
                                If condStyle.FontSize > 0 Then
                                    fntSize = condStyle.FontSize
                                    bFontChanged = True
                                End If
                                Dim fntStyle As FontStyle = FontStyle.Regular
                                If condStyle.Bold Then
                                    fntStyle = FontStyle.Bold
                                    bFontChanged = True
                                End If
                                If condStyle.Italic Then
                                    If condStyle.Bold Then
                                        fntStyle = FontStyle.Bold Or FontStyle.Italic
                                    Else
                                        fntStyle = FontStyle.Italic
                                    End If
                                    bFontChanged = True
                                End If
                                If condStyle.StrikeOut Then
                                    fntStyle = fntStyle Or FontStyle.Strikeout
                                    bFontChanged = True
                                End If
                                If bFontChanged Then
                                    ' The font family always comes from the cell currently being
                                    ' formatted, even when the font is applied to the whole row or
                                    ' to other listed cells.
                                    Dim condFont As New Font(e.CellStyle.Font.FontFamily, fntSize, fntStyle)
                                    If condStyle.FontApply = eDGVCondApply.Row Then
                                        Rows(e.RowIndex).DefaultCellStyle.Font = condFont
                                    ElseIf condStyle.FontApply = eDGVCondApply.Cell Then
                                        e.CellStyle.Font = condFont
                                    ElseIf condStyle.FontApply = eDGVCondApply.CellList OrElse condStyle.FontApply = eDGVCondApply.List Then
                                        For k As Integer = 0 To rowFields.Length - 1
                                            Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.Font = condFont
                                        Next
                                    End If
                                End If
                                ' A condition's format string applies to the current cell only.
                                If condStyle.Format.Length > 0 Then e.CellStyle.Format = condStyle.Format
                                Dim bImageSet As Boolean = False
                                ' An image file that GetPicPATH resolves takes priority; the
                                ' condition's in-memory Image is used only when no file image was
                                ' set. Both require ImageColumn to name the target column.
                                If condStyle.ImageFile.Length > 0 AndAlso condCol.ImageColumn.Length > 0 Then
                                    If ZENVAREX.Images.GetPicPATH(condStyle.ImageFile).Length > 0 Then
                                        Rows(e.RowIndex).Cells(condCol.ImageColumn).Value = ZENVAREX.Images.GetBITMAP(condStyle.ImageFile, True)
                                        bImageSet = True
                                    End If
                                End If
                                If condStyle.Image IsNot Nothing AndAlso condCol.ImageColumn.Length > 0 AndAlso Not bImageSet Then Rows(e.RowIndex).Cells(condCol.ImageColumn).Value = condStyle.Image
                                ' The tooltip is set on the cell being formatted;
                                ' ShowCellToolTips, set in the constructor, makes it appear.
                                If Not ModuleSystem.IsEmpty(condStyle.TipText) Then Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = condStyle.TipText
                                If Not ModuleSystem.IsEmpty(condStyle.Text) Then
                                    ' TextBlank empties the text instead of adding Text; Row mode
                                    ' changes no text in either branch.
                                    If condStyle.TextBlank Then
                                        If condStyle.TextApply = eDGVCondApply.Row Then
                                        ElseIf condStyle.TextApply = eDGVCondApply.Cell Then
                                            If TypeOf e.Value Is String Then
                                                e.Value = String.Empty
                                            Else
                                                ' For non-string values FormattingApplied is set so
                                                ' the base grid shows the empty string as it is
                                                ' instead of converting it back to the value type.
                                                e.FormattingApplied = True
                                                e.Value = String.Empty
                                            End If
                                        ElseIf condStyle.TextApply = eDGVCondApply.CellList OrElse condStyle.TextApply = eDGVCondApply.List Then
                                            For k As Integer = 0 To rowFields.Length - 1
                                                Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = String.Empty
                                            Next
                                        End If
                                    Else
                                        If condStyle.TextApply = eDGVCondApply.Row Then
                                        ElseIf condStyle.TextApply = eDGVCondApply.Cell Then
                                            If TypeOf e.Value Is String Then
                                                ' String cells get Text as a prefix or suffix, or
                                                ' replaced entirely, according to PrefixSufix, and
                                                ' they take the condition's alignment.
                                                If condStyle.PrefixSufix = eDGVCondPrefSuf.Prefix Then
                                                    e.Value = condStyle.Text & e.Value.ToString
                                                ElseIf condStyle.PrefixSufix = eDGVCondPrefSuf.Suffix Then
                                                    e.Value = e.Value.ToString & condStyle.Text
                                                Else
                                                    e.Value = condStyle.Text
                                                End If
                                                e.CellStyle.Alignment = condStyle.Align
                                            Else
                                                ' Non-string cells are marked formatted and use
                                                ' TextAppend (not PrefixSufix) to choose between
                                                ' appending Text and replacing the value.
                                                e.FormattingApplied = True
                                                If condStyle.TextAppend Then
                                                    e.Value = e.Value.ToString & condStyle.Text
                                                Else
                                                    e.Value = condStyle.Text
                                                End If
                                                e.CellStyle.Alignment = condStyle.Align
                                            End If
                                        ElseIf condStyle.TextApply = eDGVCondApply.CellList OrElse condStyle.TextApply = eDGVCondApply.List Then
                                            ' List mode writes the new text into the stored values
                                            ' of the listed string cells, so each repeat of
                                            ' formatting applies the change to the value again.
                                            For k As Integer = 0 To rowFields.Length - 1
                                                If TypeOf Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value Is String Then
                                                    If condStyle.TextAppend Then
                                                        Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value + condStyle.Text
                                                    Else
                                                        Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = condStyle.Text
                                                    End If
                                                Else
                                                    ' For non-string listed cells the composed text is
                                                    ' stored in the row's Tag instead of the cell.
                                                    e.FormattingApplied = True
                                                    If condStyle.TextAppend Then
                                                        Rows(e.RowIndex).Tag = e.Value.ToString & condStyle.Text
                                                    Else
                                                        Rows(e.RowIndex).Tag = condStyle.Text
                                                    End If
                                                End If
                                                Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.Alignment = condStyle.Align
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Applies each ConditionColumn in ColumnsCondition to the cell being formatted; subclasses
        ''' can override it to add their own rules. Each condition column is handled inside its own
        ''' Try, so a bad name stops only that column's work.
        ''' </summary>
        Protected Overridable Sub OnConditionalCellFormatting(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            If ColumnsCondition.Count > 0 Then
                For Each condCol As DGV.ConditionColumn In ColumnsCondition
                    Dim fldName As String = condCol.FieldName
                    ' Condition columns whose field is not in the grid are skipped.
                    If Not IsColPresent(fldName) Then Continue For
                    ' A hidden condition field cannot be formatted itself, so its rules are
                    ' applied through the listed cells of the row instead.
                    If Not Columns(fldName).Visible Then forHiddenCellFormatting(condCol, e)
                    Try
                        ' The rest runs only while the condition field's own cell is formatted,
                        ' and the test uses that cell's value.
                        If fldName.ToString.ToLower = Columns(e.ColumnIndex).Name.ToString.ToLower Then
                            If condCol.ImageColumn.Length > 0 Then
                                ' The first time through, the image column's Tag records which
                                ' condition field drives it.
                                If Columns(condCol.ImageColumn).Tag Is Nothing Then Columns(condCol.ImageColumn).Tag = fldName.ToString
                            End If
                            ' A DBNull value uses NullStyle instead of the conditions; any apply
                            ' mode other than Row affects this cell only.
                            If Convert.IsDBNull(e.Value) Then
                                With condCol.NullStyle
                                    If .ForeColor <> Color.Empty Then
                                        If .ForeColorApply = eDGVCondApply.Row Then
                                            Rows(e.RowIndex).DefaultCellStyle.ForeColor = .ForeColor
                                        Else
                                            e.CellStyle.ForeColor = .ForeColor
                                        End If
                                    End If
                                    If .BackColor <> Color.Empty Then
                                        If .BackColorApply = eDGVCondApply.Row Then
                                            Rows(e.RowIndex).DefaultCellStyle.BackColor = .BackColor
                                        Else
                                            e.CellStyle.BackColor = .BackColor
                                        End If
                                    End If
                                    ' NullStyle fonts follow the same size and style rules as
                                    ' conditions: a font is built only when size, bold, italic or
                                    ' strikeout is requested.
                                    Dim bFontChanged As Boolean = False
                                    Dim fntSize As Single = e.CellStyle.Font.Size
                                    If .FontSize > 0 Then
                                        fntSize = .FontSize
                                        bFontChanged = True
                                    End If
                                    Dim fntStyle As FontStyle = FontStyle.Regular
                                    If .Bold Then
                                        fntStyle = FontStyle.Bold
                                        bFontChanged = True
                                    End If
                                    If .Italic Then
                                        If .Bold Then
                                            fntStyle = FontStyle.Bold Or FontStyle.Italic
                                        Else
                                            fntStyle = FontStyle.Italic
                                        End If
                                        bFontChanged = True
                                    End If
                                    If .StrikeOut Then
                                        fntStyle = fntStyle Or FontStyle.Strikeout
                                        bFontChanged = True
                                    End If
                                    If bFontChanged Then
                                        If .FontApply = eDGVCondApply.Row Then
                                            Rows(e.RowIndex).DefaultCellStyle.Font = New Font(e.CellStyle.Font.FontFamily, fntSize, fntStyle)
                                        Else
                                            e.CellStyle.Font = New Font(e.CellStyle.Font.FontFamily, fntSize, fntStyle)
                                        End If
                                    End If
                                    If .Format.Length > 0 Then e.CellStyle.Format = .Format
                                    Dim bImageSet As Boolean = False
                                    If .ImageFile.Length > 0 AndAlso condCol.ImageColumn.Length > 0 Then
                                        If ZENVAREX.Images.GetPicPATH(.ImageFile).Length > 0 Then
                                            Rows(e.RowIndex).Cells(condCol.ImageColumn).Value = ZENVAREX.Images.GetBITMAP(.ImageFile, True)
                                            bImageSet = True
                                        End If
                                    End If
                                    If .Image IsNot Nothing AndAlso condCol.ImageColumn.Length > 0 AndAlso Not bImageSet Then Rows(e.RowIndex).Cells(condCol.ImageColumn).Value = .Image
                                    ' NullStyle text replaces the displayed DBNull value and sets
                                    ' the cell alignment.
                                    If .Text.Length > 0 Then
                                        e.Value = .Text
                                        e.CellStyle.Alignment = .Align
                                    End If
                                End With
                            Else
                                For Each condStyle As DGV.ConditionalStyle In condCol.Conditions
                                    If condStyle.Condition.ToString.Length > 0 Then
                                        ' IsConditioned is given the whole formatting event here,
                                        ' rather than a separate value as in the hidden-column
                                        ' path.
                                        If condStyle.IsConditioned(e) Then
                                            Dim rowFields() As String = condCol.FieldListOfRow.Split(","c)
                                            If rowFields.Length > 0 Then
                                                Dim presentFields As String = ""
                                                For k As Integer = 0 To rowFields.Length - 1
                                                    If IsColPresent(rowFields(k)) Then presentFields += IIf(presentFields.Length > 0, ",", "") + rowFields(k)
                                                Next
                                                If presentFields.Length > 0 Then rowFields = presentFields.Split(","c)
                                            End If
                                            If condStyle.ForeColor <> Color.Empty Then
                                                If condStyle.ForeColorApply = eDGVCondApply.Row Then
                                                    Rows(e.RowIndex).DefaultCellStyle.ForeColor = condStyle.ForeColor
                                                    If condStyle.ForeColorSelectSame Then Rows(e.RowIndex).DefaultCellStyle.SelectionForeColor = condStyle.ForeColor
                                                ElseIf condStyle.ForeColorApply = eDGVCondApply.Cell Then
                                                    e.CellStyle.ForeColor = condStyle.ForeColor
                                                    If condStyle.ForeColorSelectSame Then e.CellStyle.SelectionForeColor = condStyle.ForeColor
                                                ElseIf condStyle.ForeColorApply = eDGVCondApply.CellList OrElse condStyle.ForeColorApply = eDGVCondApply.List Then
                                                    For k As Integer = 0 To rowFields.Length - 1
                                                        Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.ForeColor = condStyle.ForeColor
                                                        If condStyle.ForeColorSelectSame Then Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.SelectionForeColor = condStyle.ForeColor
                                                    Next
                                                End If
                                            End If
                                            If condStyle.BackColor <> Color.Empty Then
                                                If condStyle.BackColorApply = eDGVCondApply.Row Then
                                                    Rows(e.RowIndex).DefaultCellStyle.BackColor = ModuleSystem.Dimmer(condStyle.BackColor, condStyle.ABackDimmer)
                                                ElseIf condStyle.BackColorApply = eDGVCondApply.Cell Then
                                                    e.CellStyle.BackColor = ModuleSystem.Dimmer(condStyle.BackColor, condStyle.ABackDimmer)
                                                ElseIf condStyle.BackColorApply = eDGVCondApply.CellList OrElse condStyle.BackColorApply = eDGVCondApply.List Then
                                                    For k As Integer = 0 To rowFields.Length - 1
                                                        Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.BackColor = ModuleSystem.Dimmer(condStyle.BackColor, condStyle.ABackDimmer)
                                                    Next
                                                End If
                                            End If
                                            Dim bFontChanged As Boolean = False
                                            Dim fntSize As Single = e.CellStyle.Font.Size
                                            If condStyle.FontSize > 0 Then
                                                fntSize = condStyle.FontSize
                                                bFontChanged = True
                                            End If
                                            Dim fntStyle As FontStyle = FontStyle.Regular
                                            If condStyle.Bold Then
                                                fntStyle = FontStyle.Bold
                                                bFontChanged = True
                                            End If
                                            If condStyle.Italic Then
                                                If condStyle.Bold Then
                                                    fntStyle = FontStyle.Bold Or FontStyle.Italic
                                                Else
                                                    fntStyle = FontStyle.Italic
                                                End If
                                                bFontChanged = True
                                            End If
                                            If condStyle.StrikeOut Then
                                                fntStyle = fntStyle Or FontStyle.Strikeout
                                                bFontChanged = True
                                            End If
                                            If bFontChanged Then
                                                Dim condFont As New Font(e.CellStyle.Font.FontFamily, fntSize, fntStyle)
                                                If condStyle.FontApply = eDGVCondApply.Row Then
                                                    Rows(e.RowIndex).DefaultCellStyle.Font = condFont
                                                ElseIf condStyle.FontApply = eDGVCondApply.Cell Then
                                                    e.CellStyle.Font = condFont
                                                ElseIf condStyle.FontApply = eDGVCondApply.CellList OrElse condStyle.FontApply = eDGVCondApply.List Then
                                                    For k As Integer = 0 To rowFields.Length - 1
                                                        Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.Font = condFont
                                                    Next
                                                End If
                                            End If
                                            If condStyle.Format.Length > 0 Then e.CellStyle.Format = condStyle.Format
                                            Dim bImageSet As Boolean = False
                                            If condStyle.ImageFile.Length > 0 AndAlso condCol.ImageColumn.Length > 0 Then
                                                If ZENVAREX.Images.GetPicPATH(condStyle.ImageFile).Length > 0 Then
                                                    Rows(e.RowIndex).Cells(condCol.ImageColumn).Value = ZENVAREX.Images.GetBITMAP(condStyle.ImageFile, True)
                                                    bImageSet = True
                                                End If
                                            End If
                                            If condStyle.Image IsNot Nothing AndAlso condCol.ImageColumn.Length > 0 AndAlso Not bImageSet Then Rows(e.RowIndex).Cells(condCol.ImageColumn).Value = condStyle.Image
                                            If Not ModuleSystem.IsEmpty(condStyle.TipText) Then Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = condStyle.TipText
                                            If Not ModuleSystem.IsEmpty(condStyle.Text) Then
                                                If condStyle.TextBlank Then
                                                    If condStyle.TextApply = eDGVCondApply.Row Then
                                                    ElseIf condStyle.TextApply = eDGVCondApply.Cell Then
                                                        If TypeOf e.Value Is String Then
                                                            e.Value = String.Empty
                                                        Else
                                                            e.FormattingApplied = True
                                                            e.Value = String.Empty
                                                        End If
                                                    ElseIf condStyle.TextApply = eDGVCondApply.CellList OrElse condStyle.TextApply = eDGVCondApply.List Then
                                                        For k As Integer = 0 To rowFields.Length - 1
                                                            Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = String.Empty
                                                        Next
                                                    End If
                                                Else
                                                    If condStyle.TextApply = eDGVCondApply.Row Then
                                                    ElseIf condStyle.TextApply = eDGVCondApply.Cell Then
                                                        If TypeOf e.Value Is String Then
                                                            If condStyle.PrefixSufix = eDGVCondPrefSuf.Prefix Then
                                                                e.Value = condStyle.Text & e.Value.ToString
                                                            ElseIf condStyle.PrefixSufix = eDGVCondPrefSuf.Suffix Then
                                                                e.Value = e.Value.ToString & condStyle.Text
                                                            Else
                                                                e.Value = condStyle.Text
                                                            End If
                                                            e.CellStyle.Alignment = condStyle.Align
                                                        Else
                                                            ' Unlike the hidden-column path, non-string cells
                                                            ' here use PrefixSufix and are also marked
                                                            ' FormattingApplied so the composed string is shown
                                                            ' as is.
                                                            e.FormattingApplied = True
                                                            If condStyle.PrefixSufix = eDGVCondPrefSuf.Prefix Then
                                                                e.Value = condStyle.Text & e.Value.ToString
                                                            ElseIf condStyle.PrefixSufix = eDGVCondPrefSuf.Suffix Then
                                                                e.Value = e.Value.ToString & condStyle.Text
                                                            Else
                                                                e.Value = condStyle.Text
                                                            End If
                                                            e.CellStyle.Alignment = condStyle.Align
                                                        End If
                                                    ElseIf condStyle.TextApply = eDGVCondApply.CellList OrElse condStyle.TextApply = eDGVCondApply.List Then
                                                        ' List mode writes into the listed cells' stored
                                                        ' values. For non-string listed cells the Prefix
                                                        ' case writes to the cell, while Suffix and replace
                                                        ' store the text in the row's Tag.
                                                        For k As Integer = 0 To rowFields.Length - 1
                                                            If TypeOf Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value Is String Then
                                                                If condStyle.PrefixSufix = eDGVCondPrefSuf.Prefix Then
                                                                    Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = condStyle.Text + Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value
                                                                ElseIf condStyle.PrefixSufix = eDGVCondPrefSuf.Suffix Then
                                                                    Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value + condStyle.Text
                                                                Else
                                                                    Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = condStyle.Text
                                                                End If
                                                            Else
                                                                If condStyle.PrefixSufix = eDGVCondPrefSuf.Prefix Then
                                                                    Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Value = condStyle.Text & e.Value.ToString
                                                                ElseIf condStyle.PrefixSufix = eDGVCondPrefSuf.Suffix Then
                                                                    Rows(e.RowIndex).Tag = e.Value.ToString & condStyle.Text
                                                                Else
                                                                    Rows(e.RowIndex).Tag = condStyle.Text
                                                                End If
                                                            End If
                                                            Rows(e.RowIndex).Cells(rowFields(k).ToString.Trim).Style.Alignment = condStyle.Align
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        End Sub

        ''' <summary>
        ''' Settings for alternate-group banding: FieldName chooses the grouping field, and Color1
        ''' and Color2 are the two band colours.
        ''' </summary>
        Dim VisualSeparator_v As New DGV.VisualSeparator
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property VisualSeparator() As DGV.VisualSeparator
            Get
                Return VisualSeparator_v
            End Get
        End Property
        ''' <summary>
        ''' Which band the current group uses; it flips each time the grouping value changes.
        ''' </summary>
        Dim bFirstColo As Boolean = False
        ''' <summary>
        ''' Grouping value of the last group seen; together with bFirstColo it carries state from
        ''' one formatted row to the next.
        ''' </summary>
        Dim n_lastMasterId As Object = Nothing
        ''' <summary>
        ''' Colours rows in alternating bands, switching each time the grouping field's value
        ''' changes between rows. Each row's band colour is cached in its Tag so every cell of the
        ''' row, and later repaints, use the same colour.
        ''' </summary>
        Protected Overridable Sub OnVisualSeparator(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            ' Banding is off until Color2 is set and FieldName is given.
            If VisualSeparator.Color2 = Nothing Then Return
            If ModuleSystem.IsEmpty(VisualSeparator.FieldName) Then Return
            If IsColPresent(VisualSeparator.FieldName) Then
                Dim MasterId = Rows(e.RowIndex).Cells((Me.VisualSeparator.FieldName)).Value
                Dim aValType As Type = Rows(e.RowIndex).Cells((Me.VisualSeparator.FieldName)).ValueType
                ' Strings, dates, integers and singles are compared by value; other value types
                ' fall to the reference comparison further down.
                If aValType Is GetType(String) _
                Or aValType Is GetType(DateTime) _
                Or aValType Is GetType(Date) _
                Or aValType Is GetType(Integer) _
                Or aValType Is GetType(Single) Then

                    ' The first value seen starts from an empty string or Date.MinValue for string
                    ' and date fields, so the first row always counts as a new group.
                    If n_lastMasterId = Nothing Then
                        aValType = Rows(e.RowIndex).Cells(VisualSeparator.FieldName).ValueType
                        If aValType Is GetType(String) Then n_lastMasterId = "" _
                        Else If aValType Is GetType(Date) Or aValType Is GetType(DateTime) Then n_lastMasterId = Date.MinValue
                    End If

                    ' A row that already has a Tag keeps its cached colour and does not flip the
                    ' band. Example: values A, A, B give the first band (Color1, or White when
                    ' unset) to rows 0 and 1 and Color2 to row 2.
                    If MasterId <> n_lastMasterId And Rows(e.RowIndex).Tag Is Nothing Then
                        n_lastMasterId = MasterId
                        bFirstColo = Not bFirstColo
                    End If

                    If MasterId = n_lastMasterId And Rows(e.RowIndex).Tag Is Nothing Then
                        e.CellStyle.BackColor = IIf(bFirstColo, IIf(VisualSeparator.Color1 = Nothing, Color.White, VisualSeparator.Color1), VisualSeparator.Color2)
                        Rows(e.RowIndex).Tag = e.CellStyle.BackColor
                    Else
                        ' Cells of a row whose Tag is already set take that cached colour; this is
                        ' how the second and later cells of a row match the first.
                        e.CellStyle.BackColor = Rows(e.RowIndex).Tag
                    End If

                ElseIf aValType Is GetType(DBNull) Then
                    'Header row and extra new row
                    Return
                Else
                    ' For other value types, Is compares object references, so a new group starts
                    ' whenever the value is a different object.
                    If Rows(e.RowIndex).Cells((Me.VisualSeparator.FieldName)).Value IsNot n_lastMasterId And Rows(e.RowIndex).Tag Is Nothing Then
                        n_lastMasterId = Rows(e.RowIndex).Cells(VisualSeparator.FieldName).Value
                        bFirstColo = Not bFirstColo
                    End If

                    If Rows(e.RowIndex).Cells((Me.VisualSeparator.FieldName)).Value Is n_lastMasterId And Rows(e.RowIndex).Tag Is Nothing Then
                        e.CellStyle.BackColor = IIf(bFirstColo, IIf(VisualSeparator.Color1 = Nothing, Color.White, VisualSeparator.Color1), VisualSeparator.Color2)
                        Rows(e.RowIndex).Tag = e.CellStyle.BackColor
                    Else
                        e.CellStyle.BackColor = Rows(e.RowIndex).Tag
                    End If
                End If
            End If
        End Sub


        ''' <summary>
        ''' True when a column of that trimmed name exists. An empty grid or a blank name gives
        ''' False, and a missing name gives Nothing from the collection's name lookup, which also
        ''' gives False.
        ''' </summary>
        Public Function IsColPresent(ByVal colName As String) As Boolean
            If Me.ColumnCount <= 0 Then Return False
            If colName.ToString.Trim.Length > 0 Then
                Return Not IsNothing(Me.Columns(colName.ToString.Trim))
            End If
            Return False
        End Function
        'impelement hide timestamp
        Dim HideTimestamp_v As Boolean = True
        ''' <summary>
        ''' When set, a column named "timestamp" is hidden after each column layout.
        ''' </summary>
        <Description("Hide Timestamp Column."), DefaultValue(True)> _
        Public Property HideTimestamp() As Boolean
            Get
                Return HideTimestamp_v
            End Get
            Set(value As Boolean)
                HideTimestamp_v = value
            End Set
        End Property


        ''' <summary>
        ''' Lists the DataPropertyName of every column, or only of visible ones in display order
        ''' when bDisplayed is set. Unbound columns contribute empty entries. Example: an unbound
        ''' column first, then "Code", gives ",Code".
        ''' </summary>
        Public Function GetCommaSeparateColList(Optional ByVal bDisplayed As Boolean = False) As String
            Dim cColList As String = ""
            If bDisplayed = True Then
                For Each Col As DataGridViewColumn In Me.ColumnsDisplayed
                    cColList += _
                    IIf(cColList.Length > 0, ",", "") & Col.DataPropertyName
                Next
            Else
                For Each Col As DataGridViewColumn In Me.Columns
                    cColList += IIf(cColList.Length > 0, ",", "") & Col.DataPropertyName
                Next
            End If
            Return cColList
        End Function
        ''' <summary>
        ''' Cache of all column data property names; it is empty until a layout pass fills it with
        ''' GetCommaSeparateColList.
        ''' </summary>
        Dim ColumnsCommaList_v As String = ""
        <Description("Comma separated list of all Columns")> _
        ReadOnly Property ColumnsCommaList() As String
            Get
                Return ColumnsCommaList_v
            End Get
        End Property

        ''' <summary>
        ''' Display settings: the comma-separated lists of columns, captions, widths, formats, wrap
        ''' and sort modes that ColumnMasterOperations applies.
        ''' </summary>
        Dim ColDisplay_v As New ColDisplay
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property ColDisplay() As ColDisplay
            Get
                Return ColDisplay_v
            End Get
            Set(ByVal value As ColDisplay)
                ColDisplay_v = value
            End Set
        End Property
        ''' <summary>
        ''' A change to the display lists rebuilds the design-time preview and then re-runs the
        ''' data-source layout.
        ''' </summary>
        Private Sub ColDisplayListChanged()
            DesignTimeHelperMaker()
            OnDataSourceChanged(New EventArgs)
        End Sub
        ''' <summary>
        ''' Adds a MonthYrColumn bound to ColumnName, replacing any same-named column, and places it
        ''' using DisplayList, or ColumnsCommaList when DisplayList is empty.
        ''' </summary>
        Public Overridable Function AddMinthYrPicker(ByVal ColumnName As String, ByVal HeaderText As String, Optional ByVal bShowMonth As Boolean = False) As MonthYrColumn
            If IsColPresent(ColumnName) = True Then Columns.Remove(ColumnName)

            ' The fallback list is taken from the last layout, so it is empty if no layout has run
            ' yet.
            Dim CurrentList As String = Me.ColDisplay.DisplayList 'we will need this string later on...
            'CurrentList not supplied at design-time..getting the entire list as default
            If Me.ColDisplay.DisplayList.Length = 0 Then CurrentList = ColumnsCommaList

            Dim oCol As New MonthYrColumn

            Dim iPos As Integer
            Dim tPos As Integer

            'all with initial definition 
            With oCol
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
                .ShowMonthName = bShowMonth
            End With
            Columns.Add(oCol)

            'index is 'the current index position in array of display-columns
            'tpos is 'the position of column in array of display-columns we needed
            Dim aList() As String = CurrentList.Split(","c)
            tPos = UBound(aList)
            iPos = 0
            While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                iPos = iPos + 1
            End While

            'Insert the column at the selected position
            Me.Columns(tPos).DisplayIndex = iPos


            ResetColWidthByAdd(tPos, iPos)
            Return oCol
        End Function
        ''' <summary>
        ''' Adds an empty combo column bound to ColumnName, replacing any same-named column, then
        ''' places and sizes it from DisplayList and WidthList.
        ''' </summary>
        Public Overridable Function AddCombo(ByVal ColumnName As String, ByVal HeaderText As String) As DataGridViewComboBoxColumn
            If IsColPresent(ColumnName) = True Then Columns.Remove(ColumnName)

            Dim cnxStr As String = oLIB.GetConnString(eConnString.BussinessOrData)

            Dim oCol As New DataGridViewComboBoxColumn

            Dim iPos As Integer
            Dim tPos As Integer
            'all with initial definition 
            With oCol
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
            End With
            Columns.Add(oCol)

            'index is 'the current index position in array of display-columns
            'tpos is 'the position of column in array of display-columns we needed
            Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
            tPos = UBound(aList)
            iPos = 0
            While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                iPos = iPos + 1
            End While

            'Insert the column at the selected position
            Me.Columns(tPos).DisplayIndex = iPos
            ResetColWidthByAdd(tPos, iPos)
            Return oCol
        End Function
        Public Overridable Sub FillComboData(ByVal ColumnName As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, ByVal cWhere As String, ByVal bDesc As Boolean)

        End Sub
        ''' <summary>
        ''' Adds a combo column whose items come from the given array, replacing any same-named
        ''' column, then places and sizes it from DisplayList and WidthList.
        ''' </summary>
        Public Overridable Function AddCombo(ByVal ColumnName As String, ByVal HeaderText As String, ByVal aArray As Array) As DataGridViewComboBoxColumn
            If IsColPresent(ColumnName) = True Then Columns.Remove(ColumnName)
            Dim oCol As New DataGridViewComboBoxColumn
            With oCol
                .DataSource = aArray
                .DataPropertyName = ColumnName
                .Name = ColumnName
                .HeaderText = HeaderText
            End With
            Dim iPos As Integer
            Dim tPos As Integer
            Columns.Add(oCol)
            'index is 'the current index position in array of display-columns
            'tpos is 'the position of column in array of display-columns we needed
            Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
            tPos = UBound(aList)
            iPos = 0
            While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                iPos = iPos + 1
            End While
            'Insert the column at the selected position
            Me.Columns(tPos).DisplayIndex = iPos
            ResetColWidthByAdd(tPos, iPos)
            Return oCol
        End Function


        ''' <summary>
        ''' Adds a combo column filled from a database table, with items labelled by DisplayColumn
        ''' and valued by ValueMember, read over a connection from GetConnString.
        ''' </summary>
        Public Overridable Function AddCombo(ByVal ColumnName As String, ByVal HeaderText As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, Optional ByVal cWhere As String = "", Optional ByVal bDesc As Boolean = False, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As DataGridViewComboBoxColumn
            If IsColPresent(ColumnName) = True Then Columns.Remove(ColumnName)

            Dim cnxStr As String = oLIB.GetConnString(eConnString.BussinessOrData)

            ' The query aliases the two columns LB and VL, which become DisplayMember and
            ' ValueMember. cWhere must carry its own WHERE keyword. Example: "Item", "Name", "ID",
            ' "WHERE Active=1" gives SELECT Name as LB,ID as VL from Item WHERE Active=1 ORDER BY
            ' Name ASC.
            Dim cSQL As String = "SELECT " & DisplayColumn & " as LB," & ValueMember & " as VL from " & SourceTable & " " & cWhere & " ORDER BY " & DisplayColumn & " " & IIf(bDesc, "DESC", "ASC")

            Dim oCol As New DataGridViewComboBoxColumn ' also set ValueMember, and DisplayMember.

            ' dbType chooses OleDb for MDB and SqlClient for SQL Server. The MySQL case runs
            ' nothing, so the column is returned without data and without being added.
            Select Case dbType
                Case eDataBaseTyp.MDB
                    ' The connection is closed when the Using block ends; the filled DataTable
                    ' stays in memory as the combo's data source.
                    Using cn As New OleDb.OleDbConnection(cnxStr)
                        cn.Open()
                        Dim oda As New OleDb.OleDbDataAdapter(cSQL, cn)
                        Dim odt As New DataTable
                        oda.Fill(odt)
                        Dim iPos As Integer
                        Dim tPos As Integer
                        With oCol
                            .DataSource = odt
                            .DisplayMember = "LB"
                            .ValueMember = "VL"
                            .DataPropertyName = ColumnName
                            .Name = ColumnName
                            .HeaderText = HeaderText
                        End With
                        Columns.Add(oCol)

                        'index is 'the current index position in array of display-columns
                        'tpos is 'the position of column in array of display-columns we needed
                        Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                        tPos = UBound(aList)
                        iPos = 0
                        While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                            iPos = iPos + 1
                        End While

                        'Insert the column at the selected position
                        Me.Columns(tPos).DisplayIndex = iPos
                        ResetColWidthByAdd(tPos, iPos)
                    End Using
                Case eDataBaseTyp.SQLServer
                    Using cn As New SqlClient.SqlConnection(cnxStr)
                        cn.Open()
                        Dim oda As New SqlClient.SqlDataAdapter(cSQL, cn)
                        Dim odt As New DataTable
                        oda.Fill(odt)
                        Dim iPos As Integer
                        Dim tPos As Integer
                        With oCol
                            .DataSource = odt
                            .DisplayMember = "LB"
                            .ValueMember = "VL"
                            .DataPropertyName = ColumnName
                            .Name = ColumnName
                            .HeaderText = HeaderText
                        End With
                        Columns.Add(oCol)

                        'index is 'the current index position in array of display-columns
                        'tpos is 'the position of column in array of display-columns we needed
                        Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                        tPos = UBound(aList)
                        iPos = 0
                        While (iPos < tPos AndAlso (aList(iPos).IndexOf(ColumnName) = -1))
                            iPos = iPos + 1
                        End While

                        'Insert the column at the selected position
                        Me.Columns(tPos).DisplayIndex = iPos
                        ResetColWidthByAdd(tPos, iPos)
                    End Using
                Case eDataBaseTyp.MySQL

            End Select
            Return oCol
        End Function
        ''' <summary>
        ''' Shortcut for an MDB source, sorted ascending.
        ''' </summary>
        Public Overridable Function AddCombo(ByVal ColumnName As String, ByVal HeaderText As String, ByVal SourceTable As String, ByVal DisplayColumn As String, ByVal ValueMember As String, ByVal cWhere As String) As DataGridViewComboBoxColumn
            Return AddCombo(ColumnName, HeaderText, SourceTable, DisplayColumn, ValueMember, cWhere, False, eDataBaseTyp.MDB)
        End Function

        ''' <summary>
        ''' Design-time preview switch: True builds placeholder columns from ColDisplay, False
        ''' clears all columns. Setting the same value again does nothing.
        ''' </summary>
        <Description("True - Design-time Columns preview."), DefaultValue(False)> _
        Public Property ColDisplayPreview() As Boolean
            Get
                Return ColDisplayPreview_v
            End Get
            Set(ByVal value As Boolean)
                If ColDisplayPreview_v = value Then Return
                ColDisplayPreview_v = value
                ColDisplayListChanged()
            End Set
        End Property
        Public ColDisplayPreview_v As Boolean = False
        ''' <summary>
        ''' Sets each listed column's DisplayIndex to its position in DisplayList. Names not in the
        ''' grid are skipped but still use up their position. Example: "A,X,B" with no X gives A
        ''' index 0 and B index 2.
        ''' </summary>
        Public Sub ReArrangeCols()
            If Me.ColDisplay.DisplayList.Length > 0 Then
                Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                Dim i As Integer
                For i = 0 To UBound(aList)
                    If Me.Columns(aList(i).ToString.Trim) IsNot Nothing Then
                        With Me.Columns(aList(i).ToString.Trim)
                            .DisplayIndex = i
                        End With
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' In the designer only, makes placeholder columns that show DisplayList, CaptionList and
        ''' WidthList, so the layout can be previewed without data.
        ''' </summary>
        Private Sub DesignTimeHelperMaker()
            If Me.DesignMode Then
                If ColDisplayPreview = False Then
                    'check whether there is at least 1 column
                    If ColumnCount > -1 Then For i As Integer = 0 To ColumnCount - 1 : Columns(i).Dispose() : Next
                    Columns.Clear()
                Else
                    If Me.ColDisplay.DisplayList.Length > 0 Then
                        Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                        Dim bList() As String = Me.ColDisplay.CaptionList.Split(","c)
                        If Me.ColDisplay.CaptionList.Length <= 0 Then bList = Me.ColDisplay.DisplayList.Split(","c)
                        Dim wList() As String = Me.ColDisplay.WidthList.Split(","c)
                        Dim sFld As String = ""
                        Dim sCap As String = ""
                        Dim iWidt As Integer = 0
                        ' The columns are rebuilt only when their number differs from the list's
                        ' length; setting ColumnCount then creates that many default text columns.
                        Dim colIndex As Integer = UBound(aList) + 1
                        If colIndex <> ColumnCount Then
                            For i As Integer = 0 To ColumnCount - 1 : Columns(i).Dispose() : Next
                            Columns.Clear()
                            ColumnCount = colIndex
                        End If

                        For i As Integer = 0 To UBound(aList)
                            sFld = aList(i).ToString.Trim
                            If UBound(bList) >= i Then
                                sCap = bList(i).ToString.Trim
                                ' A caption of "|" means "use the field name". A missing caption
                                ' also falls back to the field name.
                                If bList(i).ToString.Trim.Equals("|") And ModuleSystem.IsEmpty(sFld) = False Then
                                    sCap = sFld
                                End If
                            Else
                                sCap = sFld
                            End If

                            If UBound(wList) >= i Then

                                ' A numeric width is used as given; otherwise the width of a
                                ' column with that name is used, and 100 when no such column
                                ' exists.
                                If IsNumeric(wList(i).ToString.Trim) Then
                                    iWidt = CInt(Val(wList(i).ToString.Trim))
                                Else
                                    Try
                                        iWidt = Columns(sFld).Width
                                    Catch ex As Exception
                                        iWidt = 100
                                    End Try
                                End If
                            Else
                                Try
                                    iWidt = Columns(sFld).Width
                                Catch ex As Exception
                                    iWidt = 100
                                End Try
                            End If

                            ' Placeholders are matched by position, not name: column i gets field
                            ' i's caption, width, data property name and a Tag holding the field
                            ' name.
                            If sFld.Length > 0 Then
                                With Columns(i)
                                    .Tag = sFld
                                    .DataPropertyName = sFld
                                    .HeaderText = sCap
                                    .Width = iWidt
                                End With
                            End If
                        Next
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Applies FormatList to the DisplayList fields by position. Example: DisplayList
        ''' "Date,Amt" with FormatList "dd/MM/yyyy,N2" formats Date as a date and Amt with two
        ''' decimals; fields without an entry keep their format.
        ''' </summary>
        Private Sub SetColsFormat()
            If Me.DesignMode Then Return
            If Me.ColumnCount <= 0 Then Return
            If Me.ColDisplay.DisplayList.Length > 0 And ColDisplay.FormatList.Length > 0 Then
                Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                Dim lstFrmt() As String = Me.ColDisplay.FormatList.Split(","c)
                Dim sFld As String = ""
                Dim sFrmt As String = ""
                Dim iIdx As Integer = UBound(aList)
                For i As Integer = 0 To iIdx
                    sFld = aList(i).ToString.Trim
                    If UBound(lstFrmt) >= i Then
                        sFrmt = lstFrmt(i).ToString.Trim
                        If sFld.Length > 0 Then ColsDataFormat(sFld, sFrmt)
                    Else
                        sFrmt = ""
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' Sets one column's default format; an unknown column name is ignored.
        ''' </summary>
        Private Sub ColsDataFormat(ByVal fld As String, ByVal frmtString As String)
            If Columns.Count <= 0 Then Return
            Try
                With Columns(fld)
                    .DefaultCellStyle.Format = frmtString
                End With
            Catch ex As Exception

            End Try
        End Sub

        'alter row-color
        Dim AlternatingRowOn_v As Boolean = False
        ''' <summary>
        ''' Turns the alternating-row colours on or off; setting the current value again does
        ''' nothing.
        ''' </summary>
        <DefaultValue(False)> _
        Property AlternatingRowOn() As Boolean
            Get
                Return AlternatingRowOn_v
            End Get
            Set(ByVal value As Boolean)
                If AlternatingRowOn_v = value Then Return
                AlternatingRowOn_v = value
                OnAlternatingRowOnChanged()
            End Set
        End Property
        ''' <summary>
        ''' Default alternate back colour is a light green (RGB 190, 240, 185).
        ''' </summary>
        Dim AlternateBackColor_v As Color = Color.FromArgb(190, 240, 185)
        <DefaultValue(GetType(Color), "190, 240, 185")> _
        Property AlternateBackColor() As Color
            Set(ByVal value As Color)
                If AlternateBackColor_v = value Then Return
                AlternateBackColor_v = value
                OnAlternatingRowOnChanged()
            End Set
            Get
                Return AlternateBackColor_v
            End Get
        End Property
        Dim AlternateForeColor_v As Color = Color.Empty
        <DefaultValue(GetType(Color), "Empty")> _
        Property AlternateForeColor() As Color
            Set(ByVal value As Color)
                If AlternateForeColor_v = value Then Return
                AlternateForeColor_v = value
                OnAlternatingRowOnChanged()
            End Set
            Get
                Return AlternateForeColor_v
            End Get
        End Property
        ''' <summary>
        ''' When on, the alternate colours are written into the base alternating-row style; when
        ''' off, they are reset to Empty so every row falls back to the normal cell style.
        ''' </summary>
        Private Sub OnAlternatingRowOnChanged()
            If AlternatingRowOn Then
                With AlternatingRowsDefaultCellStyle
                    .BackColor = AlternateBackColor
                    .ForeColor = AlternateForeColor
                End With
            Else
                With AlternatingRowsDefaultCellStyle
                    .BackColor = Color.Empty
                    .ForeColor = Color.Empty
                End With
            End If
        End Sub
        ''' <summary>
        ''' Writes are discarded; alternating colours are controlled by AlternatingRowOn,
        ''' AlternateBackColor and AlternateForeColor.
        ''' </summary>
        <Browsable(False)> Overloads Property AlternatingRowsDefaultCellStyle() As DataGridViewCellStyle
            Get
                Return MyBase.AlternatingRowsDefaultCellStyle
            End Get
            Set(ByVal value As DataGridViewCellStyle)

            End Set
        End Property

        ''' <summary>
        ''' Turns on wrapping for one column. Rows grow to fit wrapped text only when
        ''' AutoSizeRowsMode is AllCells, so that mode is set too. Errors are shown in a message
        ''' box.
        ''' </summary>
        Public Sub SetColWrapMode(ByVal fld As String)
            If Columns.Count <= 0 Then Return
            Try
                With Columns(fld)
                    .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                End With
                If AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.AllCells Then AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: SetWrapMode()")
            End Try
        End Sub
        'supply the comma-sepatated column-names that are to be displayed
        'after this call, if no columnname in the array match with the column-names-list in the grid, 
        '   then at least 1 column will be displayed
        Protected Overridable Sub SetColsCaptionsWidth()

            ' Overridable variant of the column layout in ColumnMasterOperations; subclasses can
            ' call or replace it. It does nothing in the designer or on an empty grid.
            If Me.DesignMode Then Return
            If Me.ColumnCount <= 0 Then Return
            ' The column list is cached first, so ColumnsCommaList is current for the code that
            ' follows.
            Me.ColumnsCommaList_v = GetCommaSeparateColList()

            If ModuleSystem.IsEmpty(Me.ColDisplay.DisplayList) = False Then
                'make all(if the column is there in the grid) the column invisible first. Or hide the column
                For i As Integer = 0 To ColumnCount - 1
                    With Me.Columns(i)
                        .Visible = False
                    End With
                Next
                'setting the displayed columns
                Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                Dim bList() As String = Me.ColDisplay.CaptionList.Split(","c)
                If Me.ColDisplay.CaptionList.Length <= 0 Then bList = Me.ColDisplay.DisplayList.Split(","c)
                Dim wList() As String = Me.ColDisplay.WidthList.Split(","c)
                Dim sFld As String = ""
                Dim sCap As String = ""
                Dim iWidt As Integer = 0
                For i As Integer = 0 To UBound(aList)
                    sFld = aList(i).ToString.Trim
                    If UBound(bList) >= i Then
                        sCap = bList(i).ToString.Trim
                        ' Same caption rule as elsewhere: "|" or a missing caption means use the
                        ' field name.
                        If bList(i).ToString.Trim.Equals("|") And ModuleSystem.IsEmpty(sFld) = False Then
                            sCap = sFld
                        End If
                    Else
                        sCap = sFld
                    End If
                    If UBound(wList) >= i Then
                        If IsNumeric(wList(i).ToString.Trim) Then
                            iWidt = CInt(Val(wList(i).ToString.Trim))
                        Else
                            Try
                                iWidt = Columns(sFld).Width
                            Catch ex As Exception
                                iWidt = 100
                            End Try
                        End If
                    Else
                        Try
                            iWidt = Columns(sFld).Width
                        Catch ex As Exception
                            iWidt = 100
                        End Try
                    End If

                    If sFld.Length > 0 Then
                        SetColDisplayStyle(sFld, sCap, iWidt)
                    End If
                Next
                'formats the columns 
                SetColsFormat()
                If Me.ColImagesArray IsNot Nothing Then
                    MessageBox.Show("KK")
                    If Me.ColImagesArray.Length > 0 Then
                        'inseting the image-preview columns
                        For i As Integer = 0 To ColImagesArray.Length - 1
                            ' Remembered image columns that the grid no longer holds are put back
                            ' at index 1, right after the first column.
                            If Not Me.Columns.Contains(Me.ColImagesArray(i)) Then Me.Columns.Insert(1, Me.ColImagesArray(i))
                        Next
                    End If
                End If
                ' Display order is applied last, after all the columns exist.
                ReArrangeCols()
                If Me.DataSource IsNot Nothing Then
                    Try
                        ' A data source that is not a BindingSource makes the cast fail, and the
                        ' error is swallowed, so oBS stays as it was.
                        oBS = CType(Me.DataSource, BindingSource)
                    Catch ex As Exception

                    End Try
                End If

                ' The record-position text is refreshed for the new layout.
                DisplayPosition()
            Else
                ' Without a DisplayList every column stays visible and gets captions and widths
                ' from the lists by collection index.
                If ColumnCount > 0 Then
                    Dim bList() As String = Me.ColDisplay.CaptionList.Split(","c)
                    Dim wList() As String = Me.ColDisplay.WidthList.Split(","c)
                    Dim sFld As String = ""
                    Dim sCap As String = ""
                    Dim iWidt As Integer = 0
                    For i As Integer = 0 To ColumnCount - 1
                        sFld = Me.Columns(i).Name.ToString.Trim
                        If UBound(bList) >= i Then
                            sCap = bList(i).ToString.Trim
                            If bList(i).ToString.Trim.Equals("|") And ModuleSystem.IsEmpty(sFld) = False Then
                                sCap = sFld
                            End If
                        Else
                            sCap = sFld
                        End If
                        If UBound(wList) >= i Then
                            If IsNumeric(wList(i).ToString.Trim) Then
                                iWidt = CInt(Val(wList(i).ToString.Trim))
                            Else
                                Try
                                    iWidt = Columns(sFld).Width
                                Catch ex As Exception
                                    iWidt = 100
                                End Try
                            End If
                        Else
                            Try
                                iWidt = Columns(sFld).Width
                            Catch ex As Exception
                                iWidt = 100
                            End Try
                        End If
                        If sFld.Length > 0 Then
                            ' With no CaptionList at all, a blank caption falls back to the field
                            ' name.
                            If Me.ColDisplay.CaptionList.Length <= 0 Then _
                                If sCap.Length <= 0 Then sCap = sFld
                            SetColDisplayStyle(sFld, sCap, iWidt)
                        End If
                    Next
                End If
            End If

            ' Hiding the timestamp column comes after every other visibility change, so a
            ' DisplayList that names it cannot make it visible again.
            If HideTimestamp Then
                If Me.ColumnCount > 0 Then
                    Try : Columns("timestamp").Visible = False : Catch ex As Exception : End Try
                End If
            End If

            ' The summary row is rebuilt to match the new column layout.
            SetSummaryRow()
        End Sub

        ''' <summary>
        ''' Every data-source change runs the column layout after the base binding has created the
        ''' columns.
        ''' </summary>
        Protected Overrides Sub OnDataSourceChanged(ByVal e As System.EventArgs)
            MyBase.OnDataSourceChanged(e)
            ColumnMasterOperations()
        End Sub
        ''' <summary>
        ''' Main column layout, run after binding. With a DisplayList, every column is hidden and
        ''' its sort mode set; only listed columns are shown, with captions, widths, wrap, sort and
        ''' formats. Image columns are then put back, columns reordered and the position display
        ''' updated. Without a DisplayList, every column gets a caption and width by index.
        ''' </summary>
        Private Sub ColumnMasterOperations()
            If Me.DesignMode Then Return
            If Me.ColumnCount <= 0 Then Return
            ' Cached so AddMinthYrPicker and callers of ColumnsCommaList see the bound fields.
            Me.ColumnsCommaList_v = GetCommaSeparateColList()

            If Me.ColDisplay.DisplayList.Length > 0 Then
                'make all(if the column is there in the grid) the column invisible first. Or hide the column

                'setting column properties

                For i As Integer = 0 To ColumnCount - 1
                    ' All columns are hidden first, so only names in DisplayList end up visible.
                    With Me.Columns(i)
                        .Visible = False
                        If Me.ColHeades.HeadersVisible Then
                            ' Sort modes are set only when column headers are visible, since there
                            ' is no header to click otherwise. The ByList modes set the opposite
                            ' of the list's mode as the default here; the list then sets the
                            ' listed columns.
                            Select Case Me.ColDisplay.SortMode
                                Case eDvgColSorting.NoSortAllCols
                                    .SortMode = DataGridViewColumnSortMode.NotSortable
                                Case eDvgColSorting.SortAllCols
                                    .SortMode = DataGridViewColumnSortMode.Automatic
                                Case eDvgColSorting.NoSortByList, eDvgColSorting.SortByList
                                    If Me.ColDisplay.SortMode = eDvgColSorting.NoSortByList _
                                       Then .SortMode = DataGridViewColumnSortMode.Automatic _
                                       Else .SortMode = DataGridViewColumnSortMode.NotSortable
                            End Select
                        End If
                    End With
                Next


                'setting column properties
                Select Case Me.ColDisplay.WrapTextMode
                    ' NoWrapByList makes wrapping the default and WrapByList leaves it unset; the
                    ' columns in WrapModeList are then switched the other way.
                    Case eDvgWrapMode.NoWrapAllCols
                        Me.DefaultCellStyle.WrapMode = DataGridViewTriState.False
                    Case eDvgWrapMode.WrapAllCols
                        Me.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    Case eDvgWrapMode.NoWrapByList, eDvgWrapMode.WrapByList
                        If Me.ColDisplay.WrapTextMode = eDvgWrapMode.NoWrapByList Then
                            Me.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        Else
                            Me.DefaultCellStyle.WrapMode = DataGridViewTriState.NotSet
                        End If
                End Select

                ' When wrapping is in use, rows auto-size to all cells so wrapped text is shown in
                ' full; otherwise row auto-sizing is turned off.
                If Me.ColDisplay.WrapTextMode = eDvgWrapMode.WrapAllCols Or Me.ColDisplay.WrapTextMode = eDvgWrapMode.WrapByList Then
                    If AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.AllCells Then AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                Else
                    If AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.None Then AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                End If


                'setting the displayed columns
                Dim aList() As String = Me.ColDisplay.DisplayList.Split(","c)
                Dim bList() As String = Me.ColDisplay.CaptionList.Split(","c)

                If Me.ColDisplay.CaptionList.Length <= 0 Then _
                    bList = Me.ColDisplay.DisplayList.Split(","c)

                Dim wList() As String = Me.ColDisplay.WidthList.Split(","c)
                Dim sFld As String = ""
                Dim sCap As String = ""
                Dim iWidt As Integer = 0
                For i As Integer = 0 To UBound(aList)
                    sFld = aList(i).ToString.Trim

                    If UBound(bList) >= i Then
                        sCap = bList(i).ToString.Trim
                        ' A caption of "|" or a missing caption uses the field name.
                        If bList(i).ToString.Trim.Equals("|") And ModuleSystem.IsEmpty(sFld) = False Then
                            sCap = sFld
                        End If
                    Else
                        sCap = sFld
                    End If

                    If UBound(wList) >= i Then
                        If IsNumeric(wList(i).ToString.Trim) Then
                            ' Val reads the leading number, so numeric width entries are taken as
                            ' they are. Non-numeric entries keep the column's current width, or
                            ' 100 when there is no such column.
                            iWidt = CInt(Val(wList(i).ToString.Trim))
                        Else
                            If Columns(sFld) Is Nothing Then
                                iWidt = 100
                            Else
                                iWidt = Columns(sFld).Width
                            End If
                        End If
                    Else
                        If Columns(sFld) Is Nothing Then
                            iWidt = 100
                        Else
                            iWidt = Columns(sFld).Width
                        End If
                    End If

                    If sFld.Length > 0 Then
                        ' SetColDisplayStyle makes the column visible, sets its caption and width,
                        ' and raises _AfterColDisplayStyle, which reapplies the wrap and sort
                        ' settings.
                        SetColDisplayStyle(sFld, sCap, iWidt)
                    End If

                    If Me.ColDisplay.WrapModeList.Length > 0 Then
                        Dim WraplistCols As String = Me.ColDisplay.WrapModeList.ToLower.Trim

                        ' Membership is tested with Contains on the whole lower-cased list, so a
                        ' field also matches when it is part of a longer name. Example: "qty"
                        ' matches a WrapModeList of "qtytotal,name".
                        If WraplistCols.Contains(sFld.ToLower.Trim) Then
                            With Columns(sFld)
                                If Me.ColDisplay.WrapTextMode = eDvgWrapMode.NoWrapByList Then
                                    .DefaultCellStyle.WrapMode = DataGridViewTriState.False
                                Else
                                    SetColWrapMode(sFld)
                                End If
                            End With
                        End If
                    End If
                    If Me.ColHeades.HeadersVisible Then
                        ' SortModeList uses the same substring test; listed columns get
                        ' NotSortable under NoSortByList and Automatic otherwise.
                        If Me.ColDisplay.SortModeList.Length > 0 Then
                            Dim SortModelistCols As String = Me.ColDisplay.SortModeList.ToLower.Trim
                            If SortModelistCols.Contains(sFld.ToLower.Trim) Then
                                With Columns(sFld)
                                    If Me.ColDisplay.SortMode = eDvgColSorting.NoSortByList Then
                                        .SortMode = DataGridViewColumnSortMode.NotSortable
                                    Else
                                        .SortMode = DataGridViewColumnSortMode.Automatic
                                    End If
                                End With
                            End If
                        End If
                    End If
                Next
                SetColsFormat()


                If Me.ColImagesArray IsNot Nothing Then
                    If Me.ColImagesArray.Length > 0 Then
                        'inseting the image-preview columns
                        For i As Integer = 0 To ColImagesArray.Length - 1
                            ' Remembered image columns missing from the grid are inserted at index
                            ' 1.
                            If Not Me.Columns.Contains(Me.ColImagesArray(i)) Then Me.Columns.Insert(1, Me.ColImagesArray(i))
                        Next
                    End If
                End If
                ' DisplayList order is applied after the image columns are put back, so listed
                ' columns land in their positions.
                ReArrangeCols()

                If Me.DataSource IsNot Nothing Then
                    ' A BindingSource data source becomes oBS, so position tracking, type-ahead
                    ' search and DataReload all work on it.
                    If TypeOf Me.DataSource Is System.Windows.Forms.BindingSource Then
                        oBS = CType(Me.DataSource, BindingSource)
                    End If
                End If

                ' Record-position text is refreshed after the layout.
                DisplayPosition()
            Else
                ' Without a DisplayList every column stays visible and gets captions and widths by
                ' collection index.
                If ColumnCount > 0 Then

                    'setting column properties
                    Dim bList() As String = Me.ColDisplay.CaptionList.Split(","c)
                    Dim wList() As String = Me.ColDisplay.WidthList.Split(","c)
                    Dim sFld As String = ""
                    Dim sCap As String = ""
                    Dim iWidt As Integer = 0
                    For i As Integer = 0 To ColumnCount - 1
                        sFld = Me.Columns(i).Name.ToString.Trim
                        If UBound(bList) >= i Then
                            sCap = bList(i).ToString.Trim
                            If bList(i).ToString.Trim.Equals("|") And ModuleSystem.IsEmpty(sFld) = False Then
                                sCap = sFld
                            End If
                        Else
                            sCap = sFld
                        End If
                        If UBound(wList) >= i Then
                            If IsNumeric(wList(i).ToString.Trim) Then
                                iWidt = CInt(Val(wList(i).ToString.Trim))
                            Else
                                If Columns(sFld) Is Nothing Then
                                    iWidt = 100
                                Else
                                    iWidt = Columns(sFld).Width
                                End If
                            End If
                        Else
                            If Columns(sFld) Is Nothing Then
                                iWidt = 100
                            Else
                                iWidt = Columns(sFld).Width
                            End If
                        End If

                        If sFld.Length > 0 Then
                            If Me.ColDisplay.CaptionList.Length <= 0 Then _
                                If sCap.Length <= 0 Then sCap = sFld
                            SetColDisplayStyle(sFld, sCap, iWidt)
                        End If
                    Next
                End If
            End If


            ' The lookup returns Nothing for a missing column, so grids without a timestamp field
            ' are unaffected.
            If HideTimestamp Then
                If Me.ColumnCount > 0 Then
                    If Columns("timestamp") IsNot Nothing Then Columns("timestamp").Visible = False
                End If
            End If

            ' The summary row is rebuilt after each layout pass.
            SetSummaryRow()
        End Sub

        ''' <summary>
        ''' Raised after each SetColDisplayStyle call so the wrap and sort settings can be applied
        ''' again.
        ''' </summary>
        Public Event _AfterColDisplayStyle()
        ''' <summary>
        ''' After each column is styled, the wrap and sort modes from ColDisplay are reapplied to
        ''' every column.
        ''' </summary>
        Private Sub DataGridViewAdv__AfterColDisplayStyle() Handles Me._AfterColDisplayStyle
            ColTextWrapDone()
            ColSortChangedDone()

        End Sub


        '============================================================================================
        Private Sub DataGridViewAdv_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellValidated
            ' Repaints after validation so the dirty-row icons and triangles are redrawn in their
            ' new state.
            Me.Invalidate()
        End Sub

        Private Sub DataGridViewAdv_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll
            ' Repaints on scroll, because the custom header and row-header drawing depends on what
            ' is on screen.
            Me.Invalidate()
        End Sub

        ''' <summary>
        ''' Shows a column with a caption and width. Widths of 2 or less are treated as hidden
        ''' columns when ColDisplay.InvisibleWhenWidth1 is set. A missing column is skipped, but
        ''' _AfterColDisplayStyle is still raised.
        ''' </summary>
        Public Sub SetColDisplayStyle(ByVal fld As String, ByVal headTitle As String, ByVal widt As Integer)
            If Columns.Count > 0 Then
                If Columns(fld) IsNot Nothing Then
                    With Columns(fld)
                        .Visible = True
                        .HeaderText = headTitle
                        ' A minimum width of 2 lets a tiny width stick. Example: widt 1 sets
                        ' MinimumWidth 2 and then Width Max(1,2)=2.
                        If widt <= 2 Then .MinimumWidth = 2
                        .Width = Math.Max(widt, .MinimumWidth) ' .NET takes a smaller width as MinimumWidth; Mono throws

                        ' Columns wider than 2 whose value type name matches one of the two listed
                        ' names are right-aligned.
                        If widt > 2 Then
                            If .ValueType IsNot Nothing Then
                                Select Case .ValueType.ToString
                                    Case "System.Decimal", "System.Integer"
                                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                End Select
                            End If
                        End If

                        ' A width-hidden column shows its text in the grid's back colour and its
                        ' selection fore colour in the selection back colour, so the text cannot
                        ' be seen. It is also made read-only, fixed in size, unsortable by click
                        ' and unselected.
                        If Me.ColDisplay.InvisibleWhenWidth1 Then
                            If widt <= 2 Then
                                With .DefaultCellStyle
                                    .ForeColor = Me.BackColor
                                    .SelectionForeColor = Me.DefaultCellStyle.SelectionBackColor
                                End With

                                .HeaderText = ""
                                .SortMode = DataGridViewColumnSortMode.Programmatic
                                .ReadOnly = True
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                                .Resizable = DataGridViewTriState.False
                                .Selected = False
                            End If
                        End If
                    End With
                End If
                ' Raised whenever the grid has columns, even when fld matched none.
                RaiseEvent _AfterColDisplayStyle()
            End If
        End Sub
        ''' <summary>
        ''' Caption-only variant: shows the column and sets its header text; a missing column is
        ''' ignored silently.
        ''' </summary>
        Public Sub SetColDisplayStyle(ByVal fld As String, ByVal headTitle As String)
            If Columns.Count > 0 Then
                Try
                    With Columns(fld)
                        .Visible = True
                        .HeaderText = headTitle
                    End With
                    RaiseEvent _AfterColDisplayStyle()
                Catch ex As Exception
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Width-only variant: same rules as the three-argument version, except that the header
        ''' text is kept for hidden-by-width columns.
        ''' </summary>
        Public Sub SetColDisplayStyle(ByVal fld As String, ByVal widt As Integer)
            If Columns.Count > 0 Then
                Try
                    With Columns(fld)
                        .Visible = True
                        If widt <= 2 Then
                            .MinimumWidth = 2
                            .Width = widt
                        End If
                        ' The width is assigned directly, without the Math.Max applied in the
                        ' three-argument version.
                        .Width = widt
                        If widt > 2 Then
                            If .ValueType IsNot Nothing Then
                                Select Case .ValueType.ToString
                                    Case "System.Decimal", "System.Integer"
                                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                End Select
                            End If
                        End If

                        If Me.ColDisplay.InvisibleWhenWidth1 Then
                            If widt <= 2 Then
                                With .DefaultCellStyle
                                    .ForeColor = Me.BackColor
                                    .SelectionForeColor = Me.DefaultCellStyle.SelectionBackColor
                                End With
                                .SortMode = DataGridViewColumnSortMode.Programmatic
                                .ReadOnly = True
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                                .Resizable = DataGridViewTriState.False
                                .Selected = False
                            End If
                        End If
                    End With
                    RaiseEvent _AfterColDisplayStyle()
                Catch ex As Exception

                End Try
            End If
        End Sub

        ''' <summary>
        ''' Sets one column's default format string; a missing column is reported in a message box
        ''' that names it.
        ''' </summary>
        Public Sub SetCellFormat(ByVal fld As String, ByVal celFormat As String)
            If Columns.Count <= 0 Then Exit Sub
            If fld.Length <= 0 Then Exit Sub
            Try
                Me.Columns(fld).DefaultCellStyle.Format = celFormat
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: SetCellFormat() | Col:" & fld)
            End Try
        End Sub
        ''' <summary>
        ''' Replaces the column's whole default cell style with the given object.
        ''' </summary>
        Public Sub SetColCellStyle(ByVal fld As String, ByVal celStyle As DataGridViewCellStyle)
            If Columns.Count <= 0 Then Exit Sub
            Try
                Me.Columns(fld).DefaultCellStyle = celStyle
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: SetColCellStyle() | Col:" & fld)
            End Try
        End Sub
        ''' <summary>
        ''' Sets a column's font; errors are shown with the column name.
        ''' </summary>
        Public Sub SetColFont(ByVal fld As String, ByVal fnt As Font)
            If Columns.Count <= 0 Then Exit Sub
            Try
                With Columns(fld)
                    .DefaultCellStyle.Font = fnt
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: ColFont() | Col:" & fld)
            End Try
        End Sub
        ''' <summary>
        ''' Switches a column between bold and regular.
        ''' </summary>
        Public Sub SetColFont(ByVal fld As String, ByVal bBold As Boolean)
            If Columns.Count > 0 Then
                Try
                    With Columns(fld)
                        ' The new font is based on the column's own font when it has one,
                        ' otherwise on the grid font; only Bold or Regular is set, so italic or
                        ' underline on the base font are dropped.
                        Dim colFnt As Font = If(.DefaultCellStyle.Font IsNot Nothing, New Font(.DefaultCellStyle.Font, IIf(bBold = True, FontStyle.Bold, FontStyle.Regular)), New Font(Me.Font, IIf(bBold = True, FontStyle.Bold, FontStyle.Regular)))
                        .DefaultCellStyle.Font = colFnt
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error at: ColFont() | Col:" & fld)
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Sets one column's sort mode; errors are shown in a message box.
        ''' </summary>
        Public Sub SetColSort(ByVal fld As String, ByVal sortMode As DataGridViewColumnSortMode)
            If Columns.Count <= 0 Then Exit Sub
            Try
                With Columns(fld)
                    .SortMode = sortMode
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: SetColSort()")
            End Try
        End Sub
        ''' <summary>
        ''' Sets the back colour on the column's default style object itself.
        ''' </summary>
        Public Sub SetColBackColor(ByVal fld As String, ByVal colo As Color)
            If Columns.Count <= 0 Then Exit Sub
            Try
                With Columns(fld)
                    Dim cStyle As DataGridViewCellStyle
                    cStyle = .DefaultCellStyle
                    cStyle.BackColor = colo

                    ' Only the local reference is cleared; the column keeps the changed style.
                    cStyle = Nothing
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: SetColBackColor() | Col:" & fld)
            End Try
        End Sub
        ''' <summary>
        ''' Sets a column's fore colour; errors are shown with the column name.
        ''' </summary>
        Public Sub SetColForeColor(ByVal fld As String, ByVal color As Color)
            If Columns.Count <= 0 Then Exit Sub
            Try
                With Columns(fld)
                    .DefaultCellStyle.ForeColor = color
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error at: ColFont() | Col:" & fld)
            End Try
        End Sub
        ''' <summary>
        ''' Selection-highlight settings; its change event runs HighlighterChanged.
        ''' </summary>
        Dim Highlighter_v As New Highlighter
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property Highlighter() As Highlighter
            Get
                Return Highlighter_v
            End Get
            Set(ByVal value As Highlighter)
                Highlighter_v = value
            End Set
        End Property
        ''' <summary>
        ''' The highlighter chooses both the selection mode and the selection colours. This is the
        ''' way the selection mode changes, because the shadowed SelectionMode setter ignores
        ''' writes.
        ''' </summary>
        Private Sub HighlighterChanged()
            If Me.Highlighter.ModeOn Then
                ' ModeOn selects whole rows; off returns to cell selection with row-header clicks
                ' selecting rows.
                MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Else
                MyBase.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            End If
            With Me.DefaultCellStyle
                ' Custom mode uses the highlighter's colours; any other mode uses the system
                ' highlight colours.
                If Me.Highlighter.ColorMode = eColorSourceMode.Custom Then
                    .SelectionForeColor = Me.Highlighter.ForeColor
                    .SelectionBackColor = Me.Highlighter.HighlightColor
                Else
                    .SelectionForeColor = SystemColors.HighlightText
                    .SelectionBackColor = SystemColors.Highlight
                End If
            End With
            Me.Refresh()
            Me.Invalidate()
        End Sub

        'Core Internal property, but public
        Dim RayDefaultState_v As Boolean
        ''' <summary>
        ''' A flag that applies a read-only browsing preset. Reading it while it is True applies the
        ''' preset again, so a read has side effects.
        ''' </summary>
        Public Property _RayDefaultState() As Boolean
            Get
                If RayDefaultState_v Then RayDefault()
                Return RayDefaultState_v
            End Get
            Set(ByVal value As Boolean)
                RayDefaultState_v = value
                ' Setting True applies the preset at once; setting False does not undo it.
                If value Then RayDefault()
            End Set
        End Property
        ''' <summary>
        ''' Read-only browsing preset: no adding or deleting, single selection, no row headers or
        ''' resizing, and no column sorting. The first row is then selected.
        ''' </summary>
        Private Sub RayDefault()
            Me.AllowUserToAddRows = False
            Me.AllowUserToDeleteRows = False
            Me.ReadOnly = True
            Me.MultiSelect = False
            MyBase.RowHeadersVisible = False
            Me.RowHeades.HeadersVisible = False
            Me.RowHeades.HeightResizeable = False
            Me.ColHeades.WidthResizable = False
            Me.ColDisplay.SortMode = eDvgColSorting.NoSortAllCols

            SelectFirstRow()
        End Sub
        ''' <summary>
        ''' Reverses the preset's editing and row-header settings; the column resize and sort
        ''' settings are left as they are.
        ''' </summary>
        Private Sub RayDefaultInvert()
            Me.AllowUserToAddRows = True
            Me.AllowUserToDeleteRows = True
            Me.ReadOnly = False
            Me.MultiSelect = True
            Me.RowHeades.HeightResizeable = True
            MyBase.RowHeadersVisible = True
            Me.RowHeades.HeadersVisible = True
        End Sub
        ''' <summary>
        ''' Writes are discarded; grid lines are set through GridDisplay.
        ''' </summary>
        <Browsable(False)> Shadows Property CellBorderStyle() As DataGridViewCellBorderStyle
            Get
                Return MyBase.CellBorderStyle
            End Get
            Set(ByVal value As DataGridViewCellBorderStyle)
            End Set
        End Property
        ''' <summary>
        ''' Maps the four GridDisplay choices onto the base cell border style: None, vertical lines
        ''' only, horizontal lines only, or both.
        ''' </summary>
        Private Sub SetGridline(ByVal dislTyp As eGridDisplay)
            Select Case dislTyp
                Case eGridDisplay.None
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.None
                Case eGridDisplay.Vertical
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
                Case eGridDisplay.Horizontal
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
                Case eGridDisplay.Both
                    MyBase.CellBorderStyle = DataGridViewCellBorderStyle.Single
            End Select
        End Sub
        ''' <summary>
        ''' Sets the grid lines shown between cells; setting the current value again does nothing.
        ''' </summary>
        <DefaultValue(GetType(eGridDisplay), "Both")> _
        Public Property GridDisplay() As eGridDisplay
            Get
                Return GridDisplay_v
            End Get
            Set(ByVal value As eGridDisplay)
                If GridDisplay_v = value Then Exit Property
                GridDisplay_v = value
                SetGridline(value)
                Me.Invalidate()
            End Set
        End Property
        Dim GridDisplay_v As eGridDisplay = eGridDisplay.Both

        ''' <summary>
        ''' Optional label that shows the record position text; it is disposed together with the
        ''' grid.
        ''' </summary>
        Dim ShowRecPosition_v As System.Windows.Forms.Label = Nothing
        <DefaultValue(GetType(System.Windows.Forms.Label), "Nothing")> _
        Public Property ShowRecPosition() As System.Windows.Forms.Label
            Get
                Return ShowRecPosition_v
            End Get
            Set(ByVal value As System.Windows.Forms.Label)
                ShowRecPosition_v = value
            End Set
        End Property
        ''' <summary>
        ''' Used for position tracking; its ListChanged event updates the position text. It is
        ''' replaced by the grid's data source when that is a BindingSource.
        ''' </summary>
        Private WithEvents oBS As New BindingSource
        ''' <summary>
        ''' Each selection change updates the record-position text.
        ''' </summary>
        Protected Overrides Sub OnSelectionChanged(ByVal e As System.EventArgs)
            MyBase.OnSelectionChanged(e)
            DisplayPosition()
        End Sub

        ''' <summary>
        ''' Additions, removals and resets in the bound list update the position text.
        ''' </summary>
        Private Sub oBS_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles oBS.ListChanged
            DisplayPosition()
        End Sub
        ''' <summary>
        ''' Rows added outside a binding source (for example unbound rows) also update the position
        ''' text.
        ''' </summary>
        Protected Overrides Sub OnRowsAdded(ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
            MyBase.OnRowsAdded(e)
            DisplayPosition()
        End Sub
        ''' <summary>
        ''' Last position text, also available through RowPosition.
        ''' </summary>
        Dim cRowPosition As String = ""

        ''' <summary>
        ''' Builds the "current/total" text and writes it to ShowRecPosition, or, for a read-only
        ''' grid without a label, to the status bar.
        ''' </summary>
        Private Sub DisplayPosition()
            ' An empty oBS is swapped for the grid's data source when that is exactly a
            ' BindingSource, so position tracking follows a source bound directly to the grid.
            If Me.DataSource IsNot Nothing And oBS.Count <= 0 Then
                If Me.DataSource.GetType Is oBS.GetType Then oBS = CType(Me.DataSource, BindingSource)
            End If
            If TypeOf Me.DataSource Is BindingSource Then
                If oBS.Count > 0 Then
                    ' The position is zero-based, so 1 is added. Example: Position 4 of 20 gives
                    ' "5/20"; an empty source gives "0 / 0" with spaces.
                    cRowPosition = (oBS.Position + 1).ToString & "/" & oBS.Count.ToString
                Else
                    cRowPosition = "0 / 0"
                End If
            Else
                If Me.RowCount > 0 Then
                    ' Without a binding source, MultiSelect grids report the current row and
                    ' single-select grids the first selected row; with no selection the text is
                    ' "0/total".
                    If MultiSelect Then
                        If CurrentRow IsNot Nothing Then cRowPosition = (CurrentRow.Index + 1).ToString & "/" & RowCount.ToString
                    Else
                        If SelectedRows.Count > 0 Then
                            cRowPosition = (SelectedRows(0).Index + 1).ToString & "/" & RowCount.ToString
                        Else
                            cRowPosition = "0/" & RowCount.ToString
                        End If
                    End If
                Else
                    cRowPosition = "0 / 0"
                End If
            End If
            ' The label takes priority; editable grids without a label leave the status bar alone.
            If Me.ShowRecPosition IsNot Nothing Then
                Me.ShowRecPosition.Text = cRowPosition
            Else
                If Me.ReadOnly Then HisabStatusBar.SetMsgText(cRowPosition, False)
            End If
        End Sub
        'This property should be used for a handle to setting row-order in other containers
        ReadOnly Property RowPosition() As String
            Get
                Return cRowPosition
            End Get
        End Property

        ''' <summary>
        ''' When a read-only grid without a label is disposed, the text it wrote to the status bar
        ''' is cleared.
        ''' </summary>
        Private Sub DataGridView_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
            If Me.ShowRecPosition Is Nothing Then
                If Me.ReadOnly Then HisabStatusBar.SetMsgText(False)
            End If
        End Sub
        ''' <summary>
        ''' Hides, rather than removes, every column whose cells are all Nothing or show as empty
        ''' text. A DBNull value converts to an empty string, so all-null database columns are
        ''' hidden too.
        ''' </summary>
        Public Sub RemoveEmptyColumns()
            For Each column As DataGridViewColumn In Me.Columns
                Dim remove As Boolean = True
                For Each row As DataGridViewRow In Me.Rows
                    Dim cellValue As Object = row.Cells(column.Index).Value
                    If cellValue IsNot Nothing AndAlso Not String.IsNullOrEmpty(cellValue.ToString()) Then
                        remove = False
                        Exit For
                    End If
                Next
                If remove Then Columns(column.Index).Visible = False
            Next
        End Sub
        ''' <summary>
        ''' Sums a column by parsing each cell's formatted text as a Double, so the display format
        ''' affects the result. Example: "1,234.50" parses as 1234.5 under a culture using comma
        ''' thousands separators; text with a currency symbol fails and counts as 0. A missing
        ''' column gives 0.
        ''' </summary>
        Public Function SumOf(ByVal column_name As String) As Decimal
            Dim total As Double = 0
            If Columns.Contains(column_name) Then
                For Each row As DataGridViewRow In Rows
                    Dim value As Double = 0
                    Try
                        If row.Cells(column_name) IsNot Nothing AndAlso row.Cells(column_name).Value IsNot Nothing Then
                            value = [Double].Parse(row.Cells(column_name).FormattedValue.ToString())
                        Else
                            value = 0
                        End If
                    Catch ex As Exception
                        value = 0
                    End Try
                    total += value
                Next
            End If
            Return total
        End Function
        ''' <summary>
        ''' Names of the columns whose totals OnCellSumming reports, in the order of the reported
        ''' sums.
        ''' </summary>
        <Browsable(True)> _
        Public Property SumColumns() As String()
            Get
                Return SumColumns_v
            End Get
            Set(value() As String)
                SumColumns_v = value
            End Set
        End Property
        Dim SumColumns_v() As String
        Public Delegate Sub ColumnSumChangedHandler(ByVal o As Object, ByVal e As ColumnSumChangedEventArgs)
        Public Event ColumnSumChanged As ColumnSumChangedHandler
        ''' <summary>
        ''' Every cell value change recomputes all configured column totals and raises
        ''' ColumnSumChanged.
        ''' </summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            OnCellSumming()
        End Sub

        ''' <summary>
        ''' Computes SumOf for each name in SumColumns, in order, and raises ColumnSumChanged with
        ''' the results. The event is raised even when SumColumns is Nothing or empty, with an empty
        ''' list.
        ''' </summary>
        Protected Sub OnCellSumming()
            Dim e As New ColumnSumChangedEventArgs
            If Me.SumColumns IsNot Nothing Then
                If Me.SumColumns.Length > 0 Then
                    For i As Integer = 0 To Me.SumColumns.Length - 1
                        Dim aSum As Double = 0.0
                        aSum = Convert.ToDouble(Me.SumOf(Me.SumColumns(i).ToString))
                        e.Summs.Add(aSum)
                    Next
                End If
            End If
            RaiseEvent ColumnSumChanged(Me, e)
        End Sub
        ''' <summary>
        ''' Summary-row settings; a SummaryModeChanged event re-runs SetSummaryRow.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property SummaryManager() As SummaryRow
            Get
                Return SummaryManager_v
            End Get
            Set(ByVal value As SummaryRow)
                SummaryManager_v = value
            End Set
        End Property
        Dim SummaryManager_v As New SummaryRow

        ''' <summary>
        ''' Returns a row-level sum from the summary manager's sum column at the given index, or 0
        ''' when summary mode is off or either index is out of range.
        ''' </summary>
        Public Function SumOf(ByVal rowIndex As Integer, ByVal IndexOfSumColumns As Integer) As Decimal
            Dim total As Double = 0
            If Me.SummaryManager._SummaryMode Then
                If rowIndex < Me.RowCount Then
                    If IndexOfSumColumns < Me.SummaryManager.SumColumns.Count Then
                        total = CDbl(Me.SummaryManager.SumColumns(IndexOfSumColumns).RowSumGetResult(rowIndex))
                    End If
                End If
            End If
            Return total
        End Function

        ''' <summary>
        ''' Attaches the summary manager to the grid when summary mode is on, skipping invisible
        ''' grids. The configured panel is used when there is one; otherwise a new panel is created
        ''' in the parent.
        ''' </summary>
        Private Sub SetSummaryRow()
            If Me.Visible = False Then Return
            If Me.SummaryManager._SummaryMode Then
                If Me.SummaryManager._SummaryPanel IsNot Nothing Then
                    Me.SummaryManager.SetViewManager(Me, Me.SummaryManager._SummaryPanel)
                Else
                    If Not Me.Parent Is Nothing Then

                        ' The created panel is transparent, 30 pixels high, as wide as the grid
                        ' and placed 2 pixels below it in the parent's coordinates.
                        Dim aPanel As New Panel With {.Width = Me.Width, .Height = 30, .Location = New Point(Me.Left, (Me.Top + Me.Height + 2)), .BackColor = Color.Transparent}
                        Me.Parent.Controls.Add(aPanel)

                        Me.SummaryManager.SetViewManager(Me, aPanel)
                    End If
                End If
                PaintSummaryBorder()
            End If
        End Sub
        ''' <summary>
        ''' In the designer a borderless summary panel gets a single-line border while summary mode
        ''' is on, so it can be seen; at run time, and when the mode is off, the panel's border is
        ''' removed.
        ''' </summary>
        Private Sub PaintSummaryBorder()
            If Me.DesignMode Then
                If Me.SummaryManager._SummaryMode Then
                    If Me.SummaryManager._SummaryPanel IsNot Nothing Then
                        If Me.SummaryManager._SummaryPanel.BorderStyle = Windows.Forms.BorderStyle.None Then Me.SummaryManager._SummaryPanel.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                    End If
                Else
                    If Me.SummaryManager._SummaryPanel IsNot Nothing Then
                        Me.SummaryManager._SummaryPanel.BorderStyle = Windows.Forms.BorderStyle.None
                    End If
                End If
            Else
                If Me.SummaryManager._SummaryPanel IsNot Nothing Then
                    Me.SummaryManager._SummaryPanel.BorderStyle = Windows.Forms.BorderStyle.None
                End If
            End If

        End Sub

        ''' <summary>
        ''' Sets the grid's width to the total width of its visible columns plus the vertical
        ''' scrollbar width and the row header width. Example: columns 100, 80, 60 with a 17-pixel
        ''' scrollbar and 41-pixel row headers give 298. The widths are read from the display-order
        ''' copies that GetColumnByDisplayOrder returns.
        ''' </summary>
        Public Sub AdjustMyWidth()
            Dim adjustment As Integer = SystemInformation.VerticalScrollBarWidth + Me.RowHeadersWidth
            Dim currentColumnWidth As Integer
            Dim totalWidth As Integer = 0
            Dim lastVisibleColumn As DataGridViewColumn = Nothing
            Dim index As Integer = 0
            Dim visibleColumnCount As Integer
            Dim orderedColumns As DataGridViewColumnCollection = GetColumnByDisplayOrder(True)
            visibleColumnCount = orderedColumns.Count
            For Each col As DataGridViewColumn In orderedColumns
                If visibleColumnCount - index = 1 Then lastVisibleColumn = col
                currentColumnWidth = col.Width
                col.Width = Math.Max(currentColumnWidth, col.MinimumWidth)
                totalWidth = totalWidth + col.Width
                If lastVisibleColumn Is col Then Me.Width = totalWidth + adjustment
                index = index + 1
            Next
        End Sub
        ''' <summary>
        ''' Widens or narrows the last visible column so the columns fill the grid's width minus the
        ''' scrollbar and row headers. Example: grid width 400, adjustment 58, other columns 100 and
        ''' 80 leave 162 for the last column.
        ''' </summary>
        Public Sub AutoFitLastColumn()
            Dim adjustment As Integer = SystemInformation.VerticalScrollBarWidth + Me.RowHeadersWidth
            Dim leadingWidth As Integer = 0
            Dim index As Integer = 0
            Dim displayedColumns As DataGridViewColumnCollection = Me.ColumnsDisplayed
            For Each col As DataGridViewColumn In displayedColumns
                If displayedColumns.Count - index = 1 Then
                    Me.Columns(col.Name).Width = Me.Width - adjustment - leadingWidth
                Else
                    leadingWidth = leadingWidth + Math.Max(col.Width, col.MinimumWidth)
                End If
                index = index + 1
            Next
        End Sub
        ''' <summary>
        ''' First visible column in display order, or Nothing when none is visible; the object
        ''' returned is the copy made by GetColumnByDisplayOrder.
        ''' </summary>
        Public Function GetFirstVisibleColumn() As DataGridViewColumn
            With ColumnsDisplayed
                If .Count > 0 Then
                    Return .Item(0)
                End If
            End With
            Return Nothing
        End Function
        ''' <summary>
        ''' Last visible column in display order, or Nothing; also a copy from
        ''' GetColumnByDisplayOrder.
        ''' </summary>
        Public Function GetLastVisibleColumn() As DataGridViewColumn
            With ColumnsDisplayed
                If .Count > 0 Then
                    Return .Item(.Count - 1)
                End If
            End With
            Return Nothing
        End Function
        ''' <summary>
        ''' Returns the first combo-box column whose name contains colNm, ignoring case, or Nothing.
        ''' Example: "item" matches a combo column named "ItemType".
        ''' </summary>
        Public Function GetComboBox(ByVal colNm As String) As DataGridViewComboBoxColumn
            For Each Col As DataGridViewColumn In Me.Columns
                If Col.Name.ToLower.Contains(colNm.ToLower) Then
                    If TypeOf Col Is DataGridViewComboBoxColumn Then Return CType(Col, DataGridViewComboBoxColumn)
                End If
            Next
            Return Nothing
        End Function
        Protected Overrides Sub OnRowPrePaint(ByVal e As DataGridViewRowPrePaintEventArgs)
            MyBase.OnRowPrePaint(e)
            ' In highlight mode the focus rectangle is removed from row painting, so only the
            ' full-row highlight shows.
            If Me.Highlighter.ModeOn Then e.PaintParts = e.PaintParts And Not Windows.Forms.DataGridViewPaintParts.Focus
        End Sub
        ''' <summary>
        ''' Row numbers and the selection triangle are drawn before the base call, so RowPostPaint
        ''' event handlers draw on top of them.
        ''' </summary>
        Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
            PaintRowNo(e)
            PaintRowTriangle(e)
            MyBase.OnRowPostPaint(e)
        End Sub
        ''' <summary>
        ''' With RowNumbersOn and visible row headers, writes the one-based row number, zero-padded
        ''' to the digit count of RowCount, into the row header.
        ''' </summary>
        Private Sub PaintRowNo(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
            If RowHeades.RowNumbersOn = True Then
                If Me.RowHeadersVisible = True Then
                    Dim sKK As String
                    sKK = (e.RowIndex + 1).ToString
                    ' Example: with 120 rows, row index 5 is shown as "006".
                    While (sKK.Length < (Me.RowCount.ToString).Length)
                        sKK = "0" & sKK
                    End While
                    ' Vertical centring uses the height measured with the grid font, while the
                    ' text is drawn with the font chosen by RowHeades.FontApply; with a different
                    ' font size the number sits slightly off centre.
                    Dim MeasuredFont As SizeF = e.Graphics.MeasureString(sKK, Me.Font)
                    Dim fntApply As Font = Me.Font
                    Select Case Me.RowHeades.FontApply
                        Case eFontApply.GridDefaultFont
                            fntApply = Me.Font
                        Case eFontApply.ColHeaderFont
                            fntApply = Me.ColHeades.Font
                        Case eFontApply.RowHeaderFont
                            fntApply = Me.RowHeades.Font
                    End Select

                    Dim brushColor As Color
                    brushColor = Me.ColHeades.ForeColor
                    If RowHeades.ForeColorApply Then brushColor = RowHeades.ForeColor
                    Using myBrush As Brush = New SolidBrush(brushColor)
                        e.Graphics.DrawString(sKK, fntApply, myBrush, CInt(e.RowBounds.Location.X + 15), e.RowBounds.Location.Y + (e.RowBounds.Height - MeasuredFont.Height) / 2)
                    End Using
                End If
            End If
        End Sub
        ''' <summary>
        ''' Draws a filled right-pointing triangle in the header of each selected row when custom
        ''' headers are on. It is skipped while the current row is dirty and the edit icon is shown,
        ''' so the two do not overlap.
        ''' </summary>
        Private Sub PaintRowTriangle(ByVal e As DataGridViewRowPostPaintEventArgs)
            If Me.RowHeadersVisible Then
                If Me.ColHeades.ApplyCustom Then
                    ' Dirty rows without the editing icon still get the triangle.
                    If Me.IsCurrentRowDirty Then
                        If ShowEditingIcon Then Exit Sub
                    End If
                    If (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
                        Dim brushColor As Color
                        brushColor = Me.ColHeades.ForeColor
                        If RowHeades.ForeColorApply Then brushColor = RowHeades.ForeColor
                        Dim g As Graphics = e.Graphics
                        Dim sm As SmoothingMode = g.SmoothingMode
                        g.SmoothingMode = SmoothingMode.AntiAlias
                        Dim r As Rectangle = e.RowBounds
                        r.Width = 5
                        r.Height = 10
                        r.Offset(4, 0)
                        ' The 5x10 triangle sits 4 pixels into the header, centred vertically; on
                        ' the new row it shrinks to 4x9.
                        r.Y = CInt(e.RowBounds.Y + (e.RowBounds.Height - r.Height) / 2)
                        If Me.Rows(e.RowIndex).IsNewRow Then
                            r.Width -= 1 : r.Height -= 1
                        End If
                        Dim ps() As PointF = {New PointF(r.X, r.Y), New PointF(r.X + r.Width, r.Y + r.Height / 2), New PointF(r.X, r.Y + r.Height)}
                        Using br As Brush = New SolidBrush(brushColor)
                            g.FillPolygon(br, ps)
                        End Using
                        g.SmoothingMode = sm
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Reapplies the wrap settings from ColDisplay to the grid and to every column named in
        ''' WrapModeList, then sets row auto-sizing to match. It runs after each SetColDisplayStyle
        ''' call.
        ''' </summary>
        Private Sub ColTextWrapDone()
            If Columns.Count <= 0 Then Exit Sub
            Select Case ColDisplay.WrapTextMode
                Case eDvgWrapMode.NoWrapAllCols
                    Me.DefaultCellStyle.WrapMode = DataGridViewTriState.False
                Case eDvgWrapMode.WrapAllCols
                    Me.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                Case eDvgWrapMode.NoWrapByList, eDvgWrapMode.WrapByList
                    If ColDisplay.WrapTextMode = eDvgWrapMode.NoWrapByList Then
                        ' Same rule as in ColumnMasterOperations: NoWrapByList makes wrapping the
                        ' default and WrapByList leaves it unset before the listed columns are
                        ' switched.
                        Me.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    Else
                        Me.DefaultCellStyle.WrapMode = DataGridViewTriState.NotSet
                    End If
            End Select
            If ColDisplay.WrapModeList.Length > 0 Then
                Try
                    Dim aList() As String = ColDisplay.WrapModeList.Split(","c)
                    Dim i As Integer
                    For i = 0 To UBound(aList)
                        With Me.Columns(aList(i).ToString.Trim)
                            If ColDisplay.WrapTextMode = eDvgWrapMode.NoWrapByList Then
                                .DefaultCellStyle.WrapMode = DataGridViewTriState.False
                            Else
                                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                            End If
                        End With
                    Next
                Catch ex As Exception
                    ' A name in WrapModeList that is not a column makes the lookup return Nothing;
                    ' the resulting error is shown in a box titled with the grid's name, and the
                    ' remaining names are skipped.
                    MessageBox.Show(ex.Message, Me.Name.ToString)
                End Try

            End If
            If Me.ColDisplay.WrapTextMode = eDvgWrapMode.WrapAllCols Or Me.ColDisplay.WrapTextMode = eDvgWrapMode.WrapByList Then
                If AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.AllCells Then AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            Else
                If AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.None Then AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            End If
        End Sub
        ''' <summary>
        ''' Applies ColDisplay.SortMode to every column, then, for the ByList modes, sets the listed
        ''' columns the other way. Unlike ColumnMasterOperations this runs whether or not headers
        ''' are visible. An unknown listed name is reported in a message box.
        ''' </summary>
        Private Sub ColSortChangedDone()
            If Columns.Count <= 0 Then Exit Sub
            Select Case ColDisplay.SortMode
                Case eDvgColSorting.NoSortAllCols
                    For i As Integer = 0 To Columns.Count - 1
                        Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                Case eDvgColSorting.SortAllCols
                    For i As Integer = 0 To Columns.Count - 1
                        Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                    Next
                Case eDvgColSorting.NoSortByList, eDvgColSorting.SortByList
                    If ColDisplay.SortMode = eDvgColSorting.NoSortByList Then
                        For i As Integer = 0 To Columns.Count - 1
                            Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                        Next
                    Else
                        For i As Integer = 0 To Columns.Count - 1
                            Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                        Next
                    End If
                    If ColDisplay.SortModeList.Length > 0 Then
                        Try
                            Dim aList() As String = ColDisplay.SortModeList.Split(","c)
                            Dim i As Integer
                            For i = 0 To UBound(aList)
                                With Me.Columns(aList(i).ToString.Trim)
                                    If ColDisplay.SortMode = eDvgColSorting.NoSortByList Then
                                        .SortMode = DataGridViewColumnSortMode.NotSortable
                                    Else
                                        .SortMode = DataGridViewColumnSortMode.Automatic
                                    End If
                                End With
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, Me.Name.ToString)
                        End Try

                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Makes every column unsortable by header click, whatever ColDisplay says; the next layout
        ''' pass or SetColDisplayStyle call reapplies ColDisplay.
        ''' </summary>
        Public Sub SortDisableAll()
            For Each Col As DataGridViewColumn In Me.Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End Sub
        '===COMPLETED======================================================================================
        Public Sub SelectFirstRow()
            ' Selects row 0 when there are rows; any current selection and the current cell are
            ' left as they are.
            If Me.Rows.Count > 0 Then Me.Rows(0).Selected = True
        End Sub
        ''' <summary>
        ''' Sets the row template height, which only rows created afterwards use; existing rows keep
        ''' their height.
        ''' </summary>
        Public Sub SetRowHeight(ByVal nHeight As Integer)
            With Me.RowTemplate
                .Height = nHeight
            End With
        End Sub
        ''' <summary>
        ''' Selects the first row and scrolls it into view, moving the current cell to its first
        ''' column.
        ''' </summary>
        Public Sub GoRowTop()
            If Me.Rows.Count > 0 Then
                Me.Rows(0).Selected = True
                ScrollToRow(0)
            End If
        End Sub
        ''' <summary>
        ''' Selects the last row and scrolls to the last selected row, which is that row unless
        ''' others are also selected below it.
        ''' </summary>
        Public Sub GoRowBottom()
            If Me.Rows.Count > 0 Then
                Me.Rows(Me.Rows.Count - 1).Selected = True
                ScrollToRow(Me.Rows.GetLastRow(DataGridViewElementStates.Selected))
            End If
        End Sub
        ''' <summary>
        ''' Selects and scrolls to the first row whose cell in ColName equals ColValue. The
        ''' comparison is late-bound, so a numeric 5 and a string "5" can compare equal. A missing
        ''' ColName throws from the cell lookup.
        ''' </summary>
        Public Sub GoRow(ByVal ColName As String, ByVal ColValue As Object)
            For Each sRow As DataGridViewRow In Rows
                Dim CVal As Object = sRow.Cells(ColName).Value
                If CVal IsNot Nothing And CVal = ColValue Then
                    Me.Rows(sRow.Index).Selected = True
                    ScrollToRow(sRow.Index)
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>
        ''' Selects and scrolls to the given row index; an index past the last row is ignored.
        ''' </summary>
        Public Sub GoRow(ByVal RowIndex As Integer)
            If Me.Rows.Count - 1 < RowIndex Then
                Exit Sub
            Else
                Me.Rows(RowIndex).Selected = True
                ScrollToRow(RowIndex)
            End If
        End Sub

        ''' <summary>
        ''' Scrolls only when the row lies outside the displayed block. Example: first displayed row
        ''' 10 with 15 rows shown keeps rows 11 to 24 in place; any other row becomes the first
        ''' displayed row, and the current cell moves to its first column.
        ''' </summary>
        Private Sub ScrollToRow(ByVal RowIndex As Integer)
            If Not (RowIndex > Me.Rows.GetFirstRow(DataGridViewElementStates.Displayed) _
            AndAlso (RowIndex < (Me.Rows.GetFirstRow(DataGridViewElementStates.Displayed) + Me.DisplayedRowCount(False)))) Then
                Me.FirstDisplayedScrollingRowIndex = RowIndex
                ' Moving the current cell can fail, for example when column 0 is hidden; the error
                ' is ignored and the scroll still stands.
                Try : Me.SetCurrentCellAddressCore(0, RowIndex, False, False, False) : Catch ex As Exception : End Try
            End If
            DisplayPosition()
        End Sub
        ''' <summary>
        ''' Selects the next row and scrolls if needed. MultiSelect grids step from the current row;
        ''' single-select grids step from the first selected row. The last row is a stop.
        ''' </summary>
        Public Sub GoRowNext()
            If Me.Rows.Count <= 0 Then Exit Sub
            If Me.MultiSelect Then
                If Me.CurrentRow IsNot Nothing Then
                    If Not (Me.Rows.Count - 1 < (Me.CurrentRow.Index + 1)) Then Me.Rows(Me.CurrentRow.Index + 1).Selected = True
                    ' The scroll is attempted even when the current row is already the last one.
                    ScrollOneRow(CurrentRow.Index + 1, True)
                End If
            Else
                If Me.SelectedRows.Count > 0 Then
                    If Not (Me.Rows.Count - 1 < (Me.SelectedRows(0).Index + 1)) Then
                        Me.Rows(Me.SelectedRows(0).Index + 1).Selected = True
                        ScrollOneRow((Me.SelectedRows(0).Index + 1), True)
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Selects the previous row, stopping at row 0, and scrolls up when it lies above the first
        ''' displayed row.
        ''' </summary>
        Public Sub GoRowPrev()
            If Me.Rows.Count <= 0 Then Exit Sub
            If Me.MultiSelect Then
                If Me.CurrentRow IsNot Nothing Then
                    If Not (Me.Rows.Count - 1 < (Me.CurrentRow.Index - 1)) Then
                        If Not (Me.CurrentRow.Index - 1 < 0) Then Me.Rows(Me.CurrentRow.Index - 1).Selected = True
                    End If
                    ScrollOneRow(CurrentRow.Index - 1, False)
                End If
            Else
                If Me.SelectedRows.Count > 0 Then
                    If (Not (Me.Rows.Count - 1 < (Me.SelectedRows(0).Index - 1))) AndAlso Not (Me.SelectedRows(0).Index - 1 < 0) Then
                        Me.Rows(Me.SelectedRows(0).Index - 1).Selected = True
                        ScrollOneRow((Me.SelectedRows(0).Index - 1), False)
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Going down, once the target passes the displayed block the last displayed row becomes
        ''' the first; going up, a target above the block becomes the first displayed row. Negative
        ''' indexes are ignored.
        ''' </summary>
        Private Sub ScrollOneRow(ByVal RowIndex As Integer, ByVal bNext As Boolean)
            If bNext Then
                If RowIndex > (Me.Rows.GetFirstRow(DataGridViewElementStates.Displayed) + Me.DisplayedRowCount(False)) Then Me.FirstDisplayedScrollingRowIndex = Me.Rows.GetLastRow(DataGridViewElementStates.Displayed)
            Else
                If RowIndex < Me.Rows.GetFirstRow(DataGridViewElementStates.Displayed) AndAlso (Not RowIndex < 0) Then Me.FirstDisplayedScrollingRowIndex = RowIndex
            End If
        End Sub
        '===COMPLETED======================================================================================

        Dim SearchMember_v As String = ""
        ''' <summary>
        ''' Column searched by type-ahead key presses in a read-only grid.
        ''' </summary>
        <DefaultValue(""), Description("The Column name on which search will be done.")> _
        Public Property SearchMember() As String
            Get
                Return SearchMember_v
            End Get
            Set(ByVal value As String)
                SearchMember_v = value
            End Set
        End Property
        ''' <summary>
        ''' Row index the next type-ahead scan starts from; it persists between key presses.
        ''' </summary>
        Dim intCount As Integer = 0
        ''' <summary>
        ''' Name of the last key pressed, so a repeated key can be told apart from a new one.
        ''' </summary>
        Dim typ_prev As String = ""
        ''' <summary>
        ''' Type-ahead for read-only grids: pressing a key moves to the next row whose SearchMember
        ''' value starts with the key's name. Pressing the same key again continues from the row
        ''' after the last match.
        ''' </summary>
        Private Sub DataGridView_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            If Me.ReadOnly = False Then Return
            If SearchMember.Length <= 0 Then Return

            Dim searchInCol As Integer
            Try
                searchInCol = Me.Columns(SearchMember).Index
            Catch ex As Exception
                Return
            End Try
            ' A new key restarts the scan at row 0; the same key starts one row after the last
            ' match. Example: A finds row 3; A again scans from row 4.
            If typ_prev <> e.KeyCode.ToString Then
                intCount = 0
                typ_prev = e.KeyCode.ToString
            Else
                intCount += 1
            End If

            For Each Row As DataGridViewRow In Me.Rows
                ' The index wraps to 0 after the last row. The For Each bounds the scan to one
                ' pass of the row count, so a key with no match ends the search.
                If intCount > RowCount - 1 Then intCount = 0
                If IsDBNull(Me.Rows(intCount).Cells(SearchMember).Value) Then
                ElseIf Me.Rows(intCount).Cells(SearchMember).Value = Nothing Then
                Else
                    ' The first character of the value is compared with the key's name, for
                    ' example "A" for the A key, and the comparison is case-sensitive.
                    If Me.Rows(intCount).Cells(SearchMember).Value.ToString.Substring(0, 1) = e.KeyCode.ToString Then
                        Me.GoRow(intCount)
                        Try : Me.SetCurrentCellAddressCore(Me.Columns(SearchMember).Index, intCount, False, False, False) : Catch ex As Exception : End Try
                        ' The binding source's position is moved as well, so controls bound to it
                        ' follow the match.
                        If oBS IsNot Nothing AndAlso oBS.Count > 0 Then oBS.Position = intCount
                        Exit For
                    Else
                        intCount += 1
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Conditional-formatting rules, applied during cell formatting by
        ''' OnConditionalCellFormatting.
        ''' </summary>
        <Description("Columns conditional cell formatting."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property ColumnsCondition() As DGV.ConditionColumnCollection
            Get
                Return ConditionalColumns_v
            End Get
        End Property
        Dim ConditionalColumns_v As New DGV.ConditionColumnCollection
        ''' <summary>
        ''' By naming convention the designer calls ShouldSerializeColumnsCondition to decide
        ''' whether to write the collection; it is written only when it has entries.
        ''' </summary>
        Private Function ShouldSerializeColumnsCondition() As Boolean
            Return Me.ConditionalColumns_v.Count > 0
        End Function
        ''' <summary>
        ''' Called by the designer's Reset command for ColumnsCondition; it empties the collection.
        ''' </summary>
        Private Sub ResetColumnsCondition()
            Me.ConditionalColumns_v.Clear()
        End Sub

        ''' <summary>
        ''' Visible columns in display order, returned as copies held by a temporary grid.
        ''' </summary>
        <Description("Only the displayed columns in order by DisplayIndex")> _
        ReadOnly Property ColumnsDisplayed() As DataGridViewColumnCollection
            Get
                Return GetColumnByDisplayOrder(True)
            End Get
        End Property
        ''' <summary>
        ''' Returns copies of the columns sorted by DisplayIndex, in a temporary grid's column
        ''' collection. With bVisibleOnly, hidden columns are left out.
        ''' </summary>
        Public Function GetColumnByDisplayOrder(Optional ByVal bVisibleOnly As Boolean = False) As DataGridViewColumnCollection
            Dim NegateForRightToLeft As Integer = 1
            ' In right-to-left layout the keys are negated, so the sorted order runs from the
            ' highest display index down.
            If Windows.Forms.RightToLeft.Yes = Me.RightToLeft Then NegateForRightToLeft = -1
            Dim aTmpGrid As New DataGridView
            Dim aSortedColumns As New SortedList
            For Each aColumn As DataGridViewColumn In Me.Columns
                aSortedColumns.Add(NegateForRightToLeft * aColumn.DisplayIndex, aColumn)
            Next
            For Each aSortedColumn As DataGridViewColumn In aSortedColumns.Values
                If bVisibleOnly = True Then
                    If aSortedColumn.Visible Then _
                    aTmpGrid.Columns.Add(aSortedColumn.Clone)
                Else
                    aTmpGrid.Columns.Add(aSortedColumn.Clone)
                End If
            Next
            ' The returned collection belongs to a new grid, so changes to these columns do not
            ' reach this grid's own columns.
            Return aTmpGrid.Columns
        End Function

        ''' <summary>
        ''' Printing settings used by Print, Preview and PreviewCustom.
        ''' </summary>
        <Browsable(False)> _
        Property PrintOptions() As DGVPrinterHelper.DGVPrinter
            Get
                Return PrintOptions_v
            End Get
            Set(ByVal value As DGVPrinterHelper.DGVPrinter)
                PrintOptions_v = value
            End Set
        End Property
        Dim PrintOptions_v As New DGVPrinterHelper.DGVPrinter
        ''' <summary>
        ''' Prints through PrintOptions, optionally showing a print dialog; an empty grid prints
        ''' nothing.
        ''' </summary>
        Public Sub Print(Optional ByVal bPrintDialog As Boolean = False)
            If Me.RowCount > 0 Then
                With PrintOptions
                    .Print(Me, bPrintDialog)
                End With
            End If
        End Sub
        ''' <summary>
        ''' Shows a print preview through PrintOptions; an empty grid shows nothing.
        ''' </summary>
        Public Sub Preview(Optional ByVal bPrintDialog As Boolean = False)
            If Me.RowCount > 0 Then
                With PrintOptions
                    .PrintPreview(Me, bPrintDialog)
                End With
            End If
        End Sub
        ''' <summary>
        ''' Shows the custom preview window with the given title; an empty grid shows nothing.
        ''' </summary>
        Public Sub PreviewCustom(Optional ByVal bPrintDialog As Boolean = False, Optional ByVal WinTitle As String = "Preview")
            If Me.RowCount > 0 Then
                With PrintOptions
                    .PreviewCustom(Me, bPrintDialog, WinTitle)
                End With
            End If
        End Sub
        ''' <summary>
        ''' Exports to Word or to an Excel format with the given sheet name. None goes through
        ''' ExcelOptions instead. The Excel path requires a sheet name and at least one row.
        ''' </summary>
        Public Sub Export(ByVal sheetName As String, _
                          Optional ByVal exportTyp As eExport = eExport.Excel2007 _
                          , Optional ByVal bIsLandscape As Boolean = False _
                          , Optional ByVal pgSize As ePaperSize = ePaperSize.A4 _
                          , Optional ByVal bPromptForSaveFile As Boolean = False _
                          , Optional ByVal bWrapTxt As Boolean = False _
                          , Optional ByVal nRepeatedRows As Integer = 0)
            ' Word export runs even with no sheet name or rows; the sheet name is used as the file
            ' name.
            If exportTyp <> eExport.None Then
                If exportTyp = eExport.Word Then
                    MyWord.Exports.ByDGV(Me, _
                           sheetName, True, bPromptForSaveFile, bIsLandscape, pgSize)
                Else
                    If ModuleSystem.IsEmpty(sheetName) Then
                        oLIB.Msg.Show("You must supply the sheet name." & Chr(13) & Chr(10), "Export to Excel", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Exit Sub
                    End If
                    If Me.RowCount > 0 Then
                        Dim ToExcelHelp As New MyExcel
                        ' The sheet name is cleaned by the Excel helper before it is used for the
                        ' sheet and to build the file name.
                        sheetName = ToExcelHelp.GetValidSheetName(sheetName)
                        Dim xlFileName As String = ToExcelHelp.GetValidFileName(exportTyp, sheetName)

                        Dim bHeaderNm As Boolean = True
                        Dim bGstDtFormat As Boolean = False
                        Dim bKillForce As Boolean = False
                        Dim bHideColName As Boolean = False
                        Dim bAutofit As Boolean = False

                        ToExcelHelp.ToExportByDGV( _
                            sheetName _
                            , xlFileName _
                            , Me _
                            , bHeaderNm _
                            , bPromptForSaveFile _
                            , exportTyp _
                            , bGstDtFormat _
                            , bKillForce _
                            , bHideColName _
                            , bAutofit _
                            , bIsLandscape _
                            , pgSize _
                            , True _
                            )
                    End If
                End If
            End If
            ' eExport.None uses the ExcelOptions export path, which asks for a sheet name itself.
            If exportTyp = eExport.None Then
                Excel(sheetName, bPromptForSaveFile)
            End If
        End Sub
        ''' <summary>
        ''' Options for the export used by Excel; its Title and SubTitle persist between exports.
        ''' </summary>
        <Browsable(False)> _
        Property ExcelOptions() As ZENVAREX.ToExcel
            Get
                Return ExcelOptions_v
            End Get
            Set(ByVal value As ZENVAREX.ToExcel)
                ExcelOptions_v = value
            End Set
        End Property
        Dim ExcelOptions_v As New ZENVAREX.ToExcel
        ''' <summary>
        ''' True when Excel is registered for COM creation, that is when its ProgID resolves to a
        ''' type on this machine.
        ''' </summary>
        ReadOnly Property IsExcel() As Boolean
            Get
                Dim ex As Type = Type.GetTypeFromProgID("Excel.Application")
                Return ex IsNot Nothing
            End Get
        End Property
        ''' <summary>
        ''' True when Word is registered for COM creation on this machine.
        ''' </summary>
        ReadOnly Property IsWord() As Boolean
            Get
                Dim ex As Type = Type.GetTypeFromProgID("Word.Application")
                Return ex IsNot Nothing
            End Get
        End Property
        ''' <summary>
        ''' Exports the grid to Word with the given file name and page setup.
        ''' </summary>
        Private Sub Word(ByVal FileName As String _
                         , Optional ByVal bFileSaveDialog As Boolean = True _
                         , Optional ByVal bIsLandscape As Boolean = False _
                         , Optional ByVal pgSize As ePaperSize = ePaperSize.A4)
            MyWord.Exports.ByDGV(Me, FileName, True, bFileSaveDialog, bIsLandscape, pgSize)
        End Sub
        ''' <summary>
        ''' Exports through ExcelOptions, using the sheet name as both the sheet and the file name.
        ''' An empty name shows a message and exits; an empty grid exports nothing.
        ''' </summary>
        Private Sub Excel(ByVal SheetName As String, Optional ByVal bFileSaveDialog As Boolean = True)
            If SheetName.Length <= 0 Then
                oLIB.Msg.Show("You must supply the sheet name." & Chr(13) & Chr(10), _
                                       "Export to Excel", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Exit Sub
            End If
            If Me.RowCount > 0 Then
                Dim newSheetName As String = SheetName
                Dim newFileName As String = SheetName

                With ExcelOptions
                    .PromptForSaveFile = bFileSaveDialog
                    If .Title.Length <= 0 Then .Title = newSheetName
                    ' Title and SubTitle are filled only when empty, so the first export's values
                    ' stay on the options object for later exports. Example subtitle: "Date:
                    ' <short date>, Rows: 42".
                    If .SubTitle.Length <= 0 Then .SubTitle = "Date: " & Now.ToShortDateString & ", Rows: " & Me.RowCount.ToString.Trim
                    .DgvToExcel(Me, newSheetName, newFileName, False, False)
                End With
            End If
        End Sub
        ''' <summary>
        ''' Full-option Excel export through the Excel helper, always on A4, with the same
        ''' sheet-name and row checks as Export.
        ''' </summary>
        Private Sub MyExcel(ByVal SheetName As String _
                            , Optional ByVal exportType As eExport = eExport.Excel2007 _
                            , Optional ByVal bFileSaveDialog As Boolean = True _
                            , Optional ByVal bHeaderNm As Boolean = True _
                            , Optional ByVal bGstDtFormat As Boolean = False _
                            , Optional ByVal bKillForce As Boolean = False _
                            , Optional ByVal bHideColName As Boolean = False _
                            , Optional ByVal bAutofit As Boolean = False _
                            , Optional ByVal bIsLandscape As Boolean = False)

            If ModuleSystem.IsEmpty(SheetName) Then
                oLIB.Msg.Show("You must supply the sheet name." & Chr(13) & Chr(10), _
                                       "Export to Excel", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Exit Sub
            End If
            If Me.RowCount > 0 Then

                Dim ToExcelHelp As New MyExcel

                SheetName = ToExcelHelp.GetValidSheetName(SheetName)
                Dim xlFileName As String = ToExcelHelp.GetValidFileName(exportType, SheetName)

                ToExcelHelp.ToExportByDGV(SheetName, xlFileName, Me, bHeaderNm, bFileSaveDialog, exportType, _
                    bGstDtFormat, bKillForce, bHideColName, bAutofit, bIsLandscape, ePaperSize.A4, True)
            End If
        End Sub

        ''' <summary>
        ''' Re-runs the query behind the binding source and restores the previous position and sort.
        ''' The SQL stored with the current data source is preferred over the sql argument.
        ''' </summary>
        Public Sub DataReload(Optional ByVal sql As String = "", Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB, Optional ByVal bRearangeCols As Boolean = False)
            If oBS Is Nothing Then Exit Sub
            Dim nLastRowIndex As Integer = -1
            ' The position is saved only when there are rows, so an empty source restores nothing.
            If oBS.Count > 0 Then nLastRowIndex = oBS.Position

            Dim cLastColumnSorted As DataGridViewColumn = Nothing
            Dim eLastColumnSortOrder As SortOrder
            cLastColumnSorted = Me.SortedColumn
            If cLastColumnSorted IsNot Nothing Then eLastColumnSortOrder = Me.SortOrder

            Dim cSQL As String = ""
            ' The stored SQL is read from the current data source's extended properties; when
            ' there is none, the sql argument is used, and with neither the data is not reloaded.
            cSQL = DataMaster.DExtendedProps.GetProperties(oBS.DataSource, eDataTableExtendedProperties.mySql)
            If ModuleSystem.IsEmpty(cSQL) Then cSQL = sql
            If Not ModuleSystem.IsEmpty(cSQL) Then
                Select Case dbType
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = oMDB.openQuery(cSQL)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = oSQL.openQuery(cSQL, -100)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = oMySQL.openQuery(cSQL)
                End Select

            End If
            ' The old position is restored only if the new data still has that many rows.
            If nLastRowIndex > -1 Then
                If oBS.Count - 1 >= nLastRowIndex Then oBS.Position = nLastRowIndex
            End If

            ' The previous sort is reapplied through the binding source using the column's Name,
            ' so that name must match a field of the new data. Example: Amount descending becomes
            ' the sort string "Amount DESC".
            If cLastColumnSorted IsNot Nothing Then
                If eLastColumnSortOrder = SortOrder.Ascending Then
                    oBS.Sort = cLastColumnSorted.Name.ToString
                ElseIf eLastColumnSortOrder = SortOrder.Descending Then
                    oBS.Sort = cLastColumnSorted.Name.ToString & " DESC"
                Else
                    oBS.RemoveSort()
                End If
            End If

            If bRearangeCols Then ReArrangeCols()
        End Sub
        ''' <summary>
        ''' Setting True creates a DataGridViewColumnSelector for this grid; no reference to it is
        ''' kept here.
        ''' </summary>
        Public WriteOnly Property ColumnSelector() As Boolean
            Set(ByVal value As Boolean)
                If value Then
                    Dim x As New DataGridViewColumnSelector(Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Records a column's layout (name, width, alignment, format, header text and alignment,
        ''' visibility) as a ColumnInfoManager in the aStyle list. An empty header text becomes
        ''' ToProper of the column name.
        ''' </summary>
        Public Sub SetColumnFormat(ByVal colNm As String, ByVal headTxt As String, Optional ByVal colWidth As Integer = 100, Optional ByVal colFormat As String = "", Optional ByVal colAlig As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal headAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal bVisible As Boolean = True)
            headTxt = IIf(ModuleSystem.IsEmpty(headTxt), ModuleSystem.ToProper(colNm), headTxt)
            If Not ModuleSystem.IsEmpty(colNm) Then
                Dim aCol As New ColumnInfoManager
                Dim bCol As ColumnInfoManager
                bCol = aCol
                bCol.ColumnName = colNm
                bCol.ColumnWidth = colWidth
                bCol.ColumnAlign = colAlig
                bCol.ColumnFormat = colFormat
                bCol.HeaderText = headTxt
                bCol.HeaderAlign = headAlign
                bCol.Visible = bVisible
                bCol = Nothing
                ' Entries are appended, so calling this twice for the same column adds two
                ' entries.
                aStyle.Add(aCol)
            End If
        End Sub
        ''' <summary>
        ''' Column layout entries collected by SetColumnFormat.
        ''' </summary>
        Dim aStyle As New List(Of ColumnInfoManager)
        Public Delegate Sub RowSelectedHandler(ByVal o As Object, ByVal e As DataGridViewCellEventArgs)
        Public Event RowSelected As RowSelectedHandler
        ''' <summary>
        ''' Row index of the last entered cell; -1 makes the first cell entry raise RowSelected.
        ''' </summary>
        Private nRowIdx As Integer = -1
        Protected Overridable Sub OnRowSelected(ByVal e As DataGridViewCellEventArgs)
            RaiseEvent RowSelected(Me, e)
        End Sub
        ''' <summary>
        ''' RowSelected fires when a cell in a different row is entered, before the base CellEnter
        ''' event is raised.
        ''' </summary>
        Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
            If nRowIdx <> e.RowIndex Then OnRowSelected(e)
            nRowIdx = e.RowIndex : MyBase.OnCellEnter(e)
        End Sub
        ''' <summary>
        ''' Lists the DataPropertyName of visible columns in display order, separated by comma and
        ''' space. Example: ", " gives "Code, Name" where GetCommaSeparateColList would give
        ''' "Code,Name".
        ''' </summary>
        <Description("Returns comma-separated column-names displayed.")> _
        Function GetMyColumnList() As String
            Dim sList As String = ""
            For Each Col As DataGridViewColumn In Me.ColumnsDisplayed
                sList += (IIf(Not ModuleSystem.IsEmpty(sList), ", ", "") & Col.DataPropertyName)
            Next
            Return sList
        End Function
    End Class
End Namespace
