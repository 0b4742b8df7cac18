' Lets the user pick an object from ListBox1 or LstView3 and shows five tables built for it by the
' Inspections Properties, Methods, Events, Constructors and Fields helpers, each in its own grid.
' It also offers Excel export, documentation, and handlers that try out LstView1's grouping, view
' and drawing options. A selection goes through nowInspect or nowInspect_lv to the SetObject
' setter, which stores obj and calls OnChangedObject to refill the five binding sources; the
' caller then picks a tab that has rows. The obj field is shared by the export, documentation and
' refresh handlers, and IgnoreAssemblyName only takes effect on the next SetObject or
' StartInspection call.
Namespace HisabSys
Partial Public Class fInspectionSheet : Inherits oFormBase

    ''' <summary>
    ''' Object currently being inspected; Nothing until a selection succeeds, and reset to Nothing
    ''' when a selection yields no object.
    ''' </summary>
    Dim obj As Object = Nothing
    ''' <summary>
    ''' Passed to the Properties, Methods and Events table builders only; the Constructors and
    ''' Fields builders do not receive it.
    ''' </summary>
    Dim IgnoreAssemblyName As Boolean = False
    ''' <summary>
    ''' Binding sources for the five tables: bs1 properties, bs2 methods, bs3 events, bs4
    ''' constructors, bs5 fields, bound to DataGridView1 to DataGridView5 in that order.
    ''' </summary>
    Dim bs1 As New BindingSource
    Dim bs2 As New BindingSource
    Dim bs3 As New BindingSource
    Dim bs4 As New BindingSource
    Dim bs5 As New BindingSource
    Private imgSmallList1 As ImageList
    Private imgLargeList2 As ImageList

    Private Sub makeList()
        ' Fills ListBox1 with the selectable entries and lets the helper update LabelSp2, whose
        ' click handler later reports the object count.
        Inspections.Master.makeList(ListBox1, LabelSp2)
    End Sub
    ''' <summary>
    ''' Inspects the ListBox1 selection, then keeps the current tab if its table has rows and
    ''' otherwise moves to the first non-empty one among properties, methods and events.
    ''' </summary>
    Private Sub nowInspect()
        If ListBox1.SelectedIndex > -1 Then
            Dim o As Object
            o = Nothing
            ' The helper receives the form itself and returns the object for the current
            ' selection, or Nothing when none can be produced.
            o = Inspections.Master.GetObjectSelected(Me)
            If Not o Is Nothing Then
                ' Assigning SetObject refills bs1 to bs5 at once, so the Count checks below see
                ' the new object's tables.
                Me.SetObject = o
                ' An empty branch means the properties tab needs no change; only when there are no
                ' properties does control move to the methods or events tab.
                If bs1.Count > 0 Then

                ElseIf bs2.Count > 0 Then
                    If TbControl1.SelectedTab IsNot TabPage2 Then TbControl1.SelectedTab = TabPage2
                ElseIf bs3.Count > 0 Then
                    If TbControl1.SelectedTab IsNot TabPage3 Then TbControl1.SelectedTab = TabPage3
                End If

                ' Example: the methods tab is open and the new object has properties but no
                ' methods; the first block changes nothing because bs1 has rows, and this block
                ' then switches to TabPage1.
                If TbControl1.SelectedTab Is TabPage2 Then
                    If bs2.Count > 0 Then

                    ElseIf bs1.Count > 0 Then
                        TbControl1.SelectedTab = TabPage1
                    ElseIf bs3.Count > 0 Then
                        If TbControl1.SelectedTab IsNot TabPage3 Then TbControl1.SelectedTab = TabPage3
                    End If
                End If
                ' Same fallback for the events tab; when all three tables are empty, no branch
                ' changes the tab.
                If TbControl1.SelectedTab Is TabPage3 Then
                    If bs3.Count > 0 Then

                    ElseIf bs1.Count > 0 Then
                        TbControl1.SelectedTab = TabPage1
                    ElseIf bs2.Count > 0 Then
                        If TbControl1.SelectedTab IsNot TabPage2 Then TbControl1.SelectedTab = TabPage2
                    End If
                End If


            Else
                ' With no object, the labels are cleared and the grids hidden so the previous
                ' object's data is not left on screen.
                LabelSp1.Text = ""
                LabelSp5.Text = ""
                LabelSp6.Text = ""
                LabelSp9.Text = ""
                obj = Nothing
                DataGridView1.Visible = False
                DataGridView2.Visible = False
                DataGridView3.Visible = False
                DataGridView4.Visible = False
                DataGridView5.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only stores the flag; StartInspection or a new SetObject must follow for the tables to
    ''' reflect it.
    ''' </summary>
    Friend WriteOnly Property SetIgnoreAssembly As Boolean
        Set(value As Boolean)
            IgnoreAssemblyName = value
        End Set
    End Property
    ''' <summary>
    ''' Every assignment, including one that repeats the same object, rebuilds all five tables
    ''' through OnChangedObject.
    ''' </summary>
    Friend WriteOnly Property SetObject As Object
        Set(value As Object)
            obj = value

            Me.OnChangedObject()

        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the tables for the object already held, for example after SetIgnoreAssembly has
    ''' changed the flag.
    ''' </summary>
    Friend Sub StartInspection()
        Me.OnChangedObject()
    End Sub
    Protected Sub OnChangedObject()
        ' Does nothing when obj is Nothing, so the grids keep whatever they last showed.
        If Not obj Is Nothing Then

            LabelSp1.Text = obj.GetType.ToString
            ' The grids are bound to the same binding sources each time; only the sources'
            ' DataSource is replaced below, and the grids follow through the binding.
            DataGridView1.DataSource = bs1
            DataGridView2.DataSource = bs2
            DataGridView3.DataSource = bs3
            DataGridView4.DataSource = bs4
            DataGridView5.DataSource = bs5

            bs1.DataSource = Inspections.Properties.GetAsDataTable(obj, IgnoreAssemblyName, True)
            bs2.DataSource = Inspections.Methods.GetAsDataTable(obj, IgnoreAssemblyName, True)
            bs3.DataSource = Inspections.Events.GetAsDataTable(obj, IgnoreAssemblyName, True)
            bs4.DataSource = Inspections.Constructors.GetAsDataTable(obj)
            bs5.DataSource = Inspections.Fields.GetAsDataTable(obj, True)

            ' The grids are shown again here because a failed selection hides them.
            If Not DataGridView1.Visible Then DataGridView1.Visible = True
            If Not DataGridView2.Visible Then DataGridView2.Visible = True
            If Not DataGridView3.Visible Then DataGridView3.Visible = True
            If Not DataGridView4.Visible Then DataGridView4.Visible = True
            If Not DataGridView5.Visible Then DataGridView5.Visible = True

            ' Reapplies the Switch1 state to the rebuilt Value column, so the chosen visibility
            ' carries over from one object to the next.
            DataGridView1.Columns("Value").Visible = Switch1.Checked

        End If
    End Sub

    Private Sub fInspectionSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When SetObject has run before the form loads, OnChangedObject has already bound the
        ' grids and set the label, so this block only covers the no-object case.
        If obj Is Nothing Then
            LabelSp1.Text = ""
            DataGridView1.DataSource = bs1
            DataGridView2.DataSource = bs2
            DataGridView3.DataSource = bs3
            DataGridView4.DataSource = bs4
            DataGridView5.DataSource = bs5
        End If
        makeList()
        ' Fills LstView3 with the same selection source, giving nowInspect_lv a second way to pick
        ' an object.
        Inspections.Master.SetLvDataTable(LstView3, False)

    End Sub

    Private Function GetTypesInNamespace(ByVal assembly As System.Reflection.Assembly, ByVal [nameSpace] As String) As Type()
        ' The match is exact and ordinal, so types in nested namespaces such as a child namespace
        ' are not included; Assembly.GetTypes can throw ReflectionTypeLoadException if some types
        ' fail to load.
        Return assembly.GetTypes.Where(Function(t) String.Equals(t.Namespace, [nameSpace], StringComparison.Ordinal)).ToArray()
    End Function
    Private Sub btnExcel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel1.Click
        ' Exports only the categories whose check boxes are ticked; with none ticked nothing
        ' happens and no message is set.
        If obj IsNot Nothing Then
            If ChkBox1.Checked Then
                Inspections.Properties.Excel(obj)
            End If
            If ChkBox2.Checked Then
                Inspections.Methods.Excel(obj)
            End If
            If ChkBox3.Checked Then
                Inspections.Events.Excel(obj)
            End If
        Else
            WAIT_MSG = "No object is specified to export in excel.."
        End If
    End Sub

    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        ' Enter or Space inspects the selection; the Apps (context-menu) key offers documentation
        ' instead.
        If e.KeyCode = Keys.Enter Or (e.KeyCode = Keys.Space) Then
            Me.nowInspect()
        ElseIf e.KeyCode = Keys.Apps Then
            ' A loaded object takes priority; only when nothing is being inspected is an object
            ' created from the selected list text.
            If obj IsNot Nothing Then
                ' The default button is No (Button2), so pressing Enter on the prompt declines;
                ' the trailing 20 spaces widen the message box.
                If MessageBox.Show("Documentation on " & LabelSp1.Text.ToString & " ?" & Space(20), "Documentation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Inspections.Master.Documentation(obj)
                End If
            Else
                If ListBox1.SelectedIndex > -1 Then
                    Dim itemSelected As String
                    itemSelected = CStr(ListBox1.SelectedItem.ToString)
                    Dim o As Object
                    o = Nothing
                    ' The selected entry's text is passed as is; a Nothing result means the entry
                    ' cannot be documented.
                    o = Inspections.Master.Create_MyObject(itemSelected)
                    If Not o Is Nothing Then
                        If MessageBox.Show("Documentation on " & itemSelected & " ?" & Space(20), "Documentation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Inspections.Master.Documentation(o)
                        End If
                    Else
                        WAIT_MSG = itemSelected & vbCrLf & "It is not valid for documentation.."
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Me.nowInspect()
    End Sub

    Private Sub LabelSp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp1.Click
        ' Process.Start on a path opens it with the shell's registered handler for that file or
        ' folder.
        Process.Start(Inspections.Master.DocumentationPath)
    End Sub

    Private Sub Switch1_Switched(ByVal sender As Object, ByVal e As SwitchedEventArgs) Handles Switch1.Switched
        ' Checks that the column exists first, because the grid has no Value column until a
        ' properties table has been bound.
        If DataGridView1.Columns.Contains("Value") Then DataGridView1.Columns("Value").Visible = e.IsChecked
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Inspections.Master.Documentations()
    End Sub

    Private Sub LabelSp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp2.Click
        ' The prompt shows the helper's object count so the user knows how many items the batch
        ' run covers.
        If MessageBox.Show("Want to run Documentation for all listed objects (" & Inspections.Master.ObjectCount.ToString & ") ?" & Space(20), "Documentation [All]", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Inspections.Master.Documentations()
        End If
    End Sub
    ''' <summary>
    ''' Images are added in the same order to both lists, so indices 0, 1 and 2 refer to the same
    ''' picture in small and large views.
    ''' </summary>
    Private Sub mkImageList()
        imgSmallList1 = New ImageList
        imgSmallList1.Images.Add(My.Resources.EyeImage)
        imgSmallList1.Images.Add(My.Resources.Floppy)
        imgSmallList1.Images.Add(My.Resources.Info)
        LstView1.SmallImageList = imgSmallList1

        imgLargeList2 = New ImageList
        imgLargeList2.Images.Add(My.Resources.EyeImage)
        imgLargeList2.Images.Add(My.Resources.Floppy)
        imgLargeList2.Images.Add(My.Resources.Info)
        LstView1.LargeImageList = imgLargeList2
    End Sub

    Private Sub btnDataSoueceBs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataSoueceBs.Click
        ' Hands the current properties table to LstView1, but only when one was loaded and it has
        ' at least one row.
        If bs1.DataSource IsNot Nothing Then
            With LstView1
                If bs1.Count > 0 Then
                    .DataSource = bs1.DataSource
                Else
                    WAIT_MSG = "No data present in table for Properties"
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Cbo1 is filled from Enum.GetValues(View), whose values run 0 to 4 in order, so the selected
    ''' index is used directly as the View value.
    ''' </summary>
    Private Sub Cbo1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo1.Validated
        If Not Cbo1.SelectedIndex = -1 Then
            ' Index 4 is View.Tile; it is applied only to LstView1 and only while check boxes are
            ' off, the same restriction ChkBox6 enforces from the other side.
            If Not Cbo1.SelectedIndex = 4 Then
                LstView1.View = CType(Cbo1.SelectedIndex, View)
                ListView1.View = CType(Cbo1.SelectedIndex, View)
            Else
                If Not LstView1.CheckBoxes Then
                    LstView1.View = (CType(Cbo1.SelectedIndex, View))
                End If
            End If
        End If
    End Sub

    Private Sub Cbo2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo2.Validated
        If Not Cbo2.SelectedIndex = -1 Then
            ' Uses the combo index as the eHighlightTo value, which relies on LabelSp13_Click
            ' filling Cbo2 in that enum's order.
            LstView1.HighlightTo = Cbo2.SelectedIndex
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Toggles custom drawing and mirrors the new state into ChkBox4, so the check box follows
        ' the button and not the other way round.
        LstView1.DrawStyleCustom = Not LstView1.DrawStyleCustom
        ChkBox4.Checked = LstView1.DrawStyleCustom
    End Sub

    Private Sub LstView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstView1.SelectedIndexChanged
        Dim s As String = ""
        If LstView1.SelectedItems.Count > 0 Then
            ' Shows the trimmed first-column text of the first selected item; the label is cleared
            ' when nothing is selected.
            s = CStr(LstView1.SelectedItems(0).SubItems(0).Text.ToString).Trim
        End If
        Label1.Text = s
    End Sub

    Private Sub LstView2_GroupExpandingCollapsing(ByVal sender As System.Object, ByVal e As GroupExpandingCollapsingEventArgs) Handles LstView2.GroupExpandingCollapsing
        ' Any group whose header is SystemData cannot be expanded or collapsed; the label below
        ' reports Canceled after this decision.
        If e.Group.Header = "SystemData" Then
            e.Canceled = True
        End If
        Label2.Text = e.Group.Header & vbCrLf & "IsExpanding = " & e.IsExpanding.ToString & vbCrLf & "Canceled = " & e.Canceled.ToString
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim ar As New ArrayList
        With ar
            .Add("tDocuTbl")
            .Add("WinTable")
            .Add("PrintWinTable")
        End With
        ' Adds a group named Reports holding the three entries from the array.
        LstView1.GroupAddingRange("Reports", ar.ToArray)
    End Sub

    Private Sub LstView2_GroupStateChanged(ByVal sender As System.Object, ByVal e As GroupStateChangedEventArgs) Handles LstView2.GroupStateChanged
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        LstView2.Sort(0)
    End Sub

    Private Sub btnFillObjs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillObjs.Click
        Inspections.Master.SetLvDataTable(LstView1, False)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        LstView1.GroupingByMergeAllColumns()
    End Sub

    Function FindListViewRowColumn(ByVal lvw As System.Windows.Forms.ListView, ByVal x As Integer, ByVal y As Integer, ByRef row As Integer, ByRef column As Integer) As Boolean
        ' Check which row contains the point.
        For i As Integer = 0 To lvw.Items.Count - 1
            If lvw.Items(i).Bounds.Contains(x, y) = True Then
                ' row and column are ByRef and are written only on a hit, so on False they keep
                ' the caller's values; column can still be -1 on a hit.
                row = i
                column = GetListViewColumn(lvw, x)
                Return True
            End If
        Next
        Return False
    End Function

    ' Return the index of the column at position x.
    Function GetListViewColumn(ByVal lvw As System.Windows.Forms.ListView, ByVal x As Integer) As Integer
        ' takes into account the position of the horizontal scroll bar
        x += LvNativeMethods.GetScrollPosition(CType(lvw, HisabSys.Controls.LstView), False)
        ' Create a List of the ColumnHeader controls in display order.
        Dim ordered_cols As List(Of ColumnHeader) = GetListViewColumnsInDisplayOrder(lvw)
        ' Find the column.
        For col As Integer = 0 To ordered_cols.Count - 1
            ' Example: display-order widths 50 and 80 with no scroll; x = 100 gives 50 after the
            ' first column and -30 after the second, so the second column's Index is returned; x =
            ' 50 reaches 0 and returns the first.
            x -= ordered_cols(col).Width
            If x <= 0 Then Return ordered_cols(col).Index
        Next
        ' Reached when x lies past the right edge of the last column.
        Return -1
    End Function
    ' Return the ColumnHeaders in display order.
    Function GetListViewColumnsInDisplayOrder(ByVal lvw As System.Windows.Forms.ListView) As List(Of ColumnHeader)
        ' For each display position, finds the column showing there; a position that no column
        ' holds adds nothing, so the list can be shorter than Columns.
        Dim ordered_cols As New List(Of ColumnHeader)
        For col As Integer = 0 To lvw.Columns.Count - 1
            ' Find the column with DisplayIndex = col.
            For i As Integer = 0 To lvw.Columns.Count - 1
                If lvw.Columns(i).DisplayIndex = col Then
                    ordered_cols.Add(lvw.Columns(i))
                    Exit For
                End If
            Next
        Next
        Return ordered_cols
    End Function

    Private Sub btnLoadCustomerTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadCustomerTable.Click
        ' Checks that the customer table exists before querying it, so a company without it gets a
        ' message instead of a failed query.
        If Not DataMaster.oSQL.IsTableExist5("customer") Then
            WAIT_MSG = "Table: customer not present for " & SystemData.Company.Master.Info.Code
        Else
            Dim dt As DataTable = DataMaster.oSQL.openQuery("SELECT c_add1,orgname FROM customer ", -100)
            ' Groups the rows by address with organization names as items, under the Organization
            ' heading.
            LstView1.MakeGroup(dt, "c_add1", "orgname", "", "Organization", True)
            If LstView1.Columns.Count > 0 Then

            End If
        End If
    End Sub

    Private Sub btnLoadDataTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadDataTable.Click
        Dim dt As DataTable = Inspections.Master.GetDataTable("")
        ' Expects the helper's table to provide GroupName, ObjectName and ImageFile columns for
        ' grouping, item text and image.
        LstView1.MakeGroup(dt, "GroupName", "ObjectName", "ImageFile", "", True)
    End Sub

    Private Sub ChkBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBox5.CheckedChanged
        If ChkBox5.Checked Then
            LstView1.HotPreview = True
        Else
            LstView1.HotPreview = False
        End If
    End Sub

    Private Sub ChkBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBox6.CheckedChanged
        If ChkBox6.Checked Then
            ' Check boxes are refused in Tile view; unchecking ChkBox6 below raises this handler
            ' again, which then takes the Else branch and turns them off.
            If Not LstView1.View = View.Tile Then
                LstView1.CheckBoxes = True
            Else
                WAIT_MSG = "Unable to make support of CheckBoxes due to " & LstView1.View.ToString
                ChkBox6.Checked = False
            End If
        Else
            LstView1.CheckBoxes = False
        End If
        ' ListView1 always ends with the same CheckBoxes state as LstView1, whichever branch ran.
        ListView1.CheckBoxes = LstView1.CheckBoxes
    End Sub

    Private Sub ChkBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBox7.CheckedChanged
        If ChkBox7.Checked Then

        End If
        ' Only repaints LstView1; the checked state itself changes no property here.
        LstView1.Refresh()
    End Sub

    Private Sub ChkBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBox8.CheckedChanged
        If ChkBox8.Checked Then
            LstView1.GridLines = True
        Else
            LstView1.GridLines = False
        End If
    End Sub

    Private Sub LstView3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstView3.KeyUp
        ' Same key handling as ListBox1_KeyUp, but Enter and Space inspect through the LstView3
        ' path.
        If e.KeyCode = Keys.Enter Or (e.KeyCode = Keys.Space) Then
            Me.nowInspect_lv()
        ElseIf e.KeyCode = Keys.Apps Then
            If obj IsNot Nothing Then
                If MessageBox.Show("Documentation on " & LabelSp1.Text.ToString & " ?" & Space(20), "Documentation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Inspections.Master.Documentation(obj)
                End If
            Else
                ' Documentation here uses the ListBox1 selection, as in ListBox1_KeyUp.
                If ListBox1.SelectedIndex > -1 Then
                    Dim itemSelected As String
                    itemSelected = CStr(ListBox1.SelectedItem.ToString)
                    Dim o As Object
                    o = Nothing
                    o = Inspections.Master.Create_MyObject(itemSelected)
                    If Not o Is Nothing Then
                        If MessageBox.Show("Documentation on " & itemSelected & " ?" & Space(20), "Documentation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Inspections.Master.Documentation(o)
                        End If
                    Else
                        WAIT_MSG = itemSelected & vbCrLf & "It is not valid for documentation.."
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub LstView3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstView3.DoubleClick
        Me.nowInspect_lv()
    End Sub
    ''' <summary>
    ''' Same flow as nowInspect, driven by the LstView3 selection and its own helper; the tab
    ''' fallback and the clearing on failure are identical.
    ''' </summary>
    Private Sub nowInspect_lv()
        If LstView3.SelectedIndex > -1 Then
            Dim o As Object
            o = Nothing
            ' The helper receives the form and returns the object for the LstView3 selection, or
            ' Nothing.
            o = Inspections.Master.GetObjectSelected_lv(Me)
            If Not o Is Nothing Then
                Me.SetObject = o
                If bs1.Count > 0 Then

                ElseIf bs2.Count > 0 Then
                    If TbControl1.SelectedTab IsNot TabPage2 Then TbControl1.SelectedTab = TabPage2
                ElseIf bs3.Count > 0 Then
                    If TbControl1.SelectedTab IsNot TabPage3 Then TbControl1.SelectedTab = TabPage3
                End If

                If TbControl1.SelectedTab Is TabPage2 Then
                    If bs2.Count > 0 Then

                    ElseIf bs1.Count > 0 Then
                        TbControl1.SelectedTab = TabPage1
                    ElseIf bs3.Count > 0 Then
                        If TbControl1.SelectedTab IsNot TabPage3 Then TbControl1.SelectedTab = TabPage3
                    End If
                End If
                If TbControl1.SelectedTab Is TabPage3 Then
                    If bs3.Count > 0 Then

                    ElseIf bs1.Count > 0 Then
                        TbControl1.SelectedTab = TabPage1
                    ElseIf bs2.Count > 0 Then
                        If TbControl1.SelectedTab IsNot TabPage2 Then TbControl1.SelectedTab = TabPage2
                    End If
                End If


            Else
                LabelSp1.Text = ""
                LabelSp5.Text = ""
                LabelSp6.Text = ""
                LabelSp9.Text = ""
                obj = Nothing
                DataGridView1.Visible = False
                DataGridView2.Visible = False
                DataGridView3.Visible = False
                DataGridView4.Visible = False
                DataGridView5.Visible = False
            End If
        End If
    End Sub

    Private Sub ListBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseMove, LstView3.MouseMove
        ' LabelSp12 is shown while the pointer is over ListBox1 or LstView3 and hidden when it
        ' leaves either one.
        LabelSp12.Visible = True
    End Sub

    Private Sub ListBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.MouseLeave, LstView3.MouseLeave
        LabelSp12.Visible = False
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim counter As Integer = 0
        For Each j As ListViewGroup In LstView1.Groups

            ' counter restarts for each group, so it is the item's position within its group,
            ' while i.Index is its position in the whole list.
            counter = 0

            For Each i As ListViewItem In j.Items
                Dim ss As String = ""
                ' IIf evaluates both arguments before choosing; the message shows the text of the
                ' item's last subitem.
                ss = IIf(i.SubItems IsNot Nothing, i.SubItems(i.SubItems.Count - 1).Text, "NA")
                MessageBox.Show(ss & vbCrLf & "Index = " & i.Index.ToString & vbCrLf & counter.ToString, i.Text & "[" & j.Items.Count.ToString)
                ' Esc is checked after each message box; it ends the inner loop, and the check
                ' after the loop ends the outer one as well.
                If SafeNativeMethods.IsEscPressed Then Exit For
                counter += 1
            Next

            If SafeNativeMethods.IsEscPressed Then
                ' Processes pending messages before leaving the loop.
                SendKeys.Flush()
                Exit For
            End If
        Next
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' The arguments are passed as literal flags; no result is used here.
        LstView1.IsListChanged(True, False)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        LstView1.GroupBy(1)
    End Sub

    Private Sub LabelSp13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp13.Click
        Cbo1.DataSource = System.Enum.GetValues(GetType(System.Windows.Forms.View))
        Cbo1.SelectedIndex = LstView1.View

        Cbo2.DataSource = System.Enum.GetValues(GetType(HisabSys.Controls.LstView.eHighlightTo))
        Cbo2.SelectedIndex = LstView1.HighlightTo

    End Sub

    ''' <summary>
    ''' Sets the range before Value, so Value is checked against the new range and not the old one.
    ''' </summary>
    Private Sub InitializePB(ByVal pMin As Integer, ByVal pMax As Integer, ByVal pStep As Integer, ByVal pValue As Integer, ByVal pText As String)
        ProgressBar1.Minimum = pMin
        ProgressBar1.Maximum = pMax
        ProgressBar1.Value = pValue
        ProgressBar1.Step = pStep
    End Sub

    Private Delegate Sub DelInitializePB(ByVal pMin As Integer, ByVal pMax As Integer, ByVal pStep As Integer, ByVal pValue As Integer, ByVal pText As String)
    Private Sub CallInitializePBInThread(ByVal pMin As Integer, ByVal pMax As Integer, ByVal pStep As Integer, ByVal pValue As Integer, ByVal pText As String)
        If ProgressBar1.InvokeRequired = True Then
            ' Marshals the call to ProgressBar1's thread and re-enters this method, where
            ' InvokeRequired is then False and the Else branch runs.
            ProgressBar1.Invoke(New DelInitializePB(AddressOf CallInitializePBInThread), New Object() {pMin, pMax, pStep, pValue, pText})
        Else
            InitializePB(pMin, pMax, pStep, pValue, pText)
        End If
    End Sub

    Private Sub IncrementPB()
        If Me.InvokeRequired Then
            ' Re-enters itself on the form's thread, where the range check below runs safely.
            Me.Invoke(New MethodInvoker(AddressOf IncrementPB))
        Else
            ' Value never goes past Maximum, and advances by one per call.
            If ProgressBar1.Maximum >= (ProgressBar1.Value + 1) Then
                ProgressBar1.Value += 1
            End If
        End If
    End Sub

    Private Sub TheIteration()
        If ProgressBar1.InvokeRequired Then
            ' The background thread hands the whole loop to the UI thread, so the calls inside
            ' find InvokeRequired False and run directly; Invoke blocks the background thread
            ' until the loop and the FINISH box are done.
            ProgressBar1.Invoke(New MethodInvoker(AddressOf TheIteration))
        Else
            ' Maximum is the item count and Value starts at 0, so one IncrementPB per item brings
            ' Value exactly to Maximum; with 0 items the bar stays at 0.
            CallInitializePBInThread(0, LstView1.Items.Count, 10, 0, "My text")
            For Each i As ListViewItem In LstView1.Items
                IncrementPB()
            Next
            MessageBox.Show("FINISH")
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' This box appears on the UI thread before the background thread starts.
        MessageBox.Show("This is the main thread")
        Dim BGThread As New Threading.Thread(AddressOf TheIteration)
        ' A background thread does not keep the process alive when the form's application exits.
        BGThread.IsBackground = True
        BGThread.Start()

    End Sub

    ''' <summary>
    ''' Column index read by SortByColumn; it must be below every compared item's subitem count.
    ''' </summary>
    Dim SortIndex As Integer = 0

    Private Function SortByColumn(ByVal x As ListViewItem, ByVal y As ListViewItem) As Integer
        ' String.CompareTo uses the current culture, so numbers in text compare as text, for
        ' example "10" before "9".
        Return (x.SubItems(SortIndex).Text.CompareTo(y.SubItems(SortIndex).Text))

    End Function

    Private Sub btnLoadDatasourceTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadDatasourceTable.Click
        Dim s As String = ""
        ' Reports the header of the column under the mouse, or NOTHING when none, in the status
        ' bar.
        If LstView1.ColumnHeaderUnderMouse IsNot Nothing Then
            s = LstView1.ColumnHeaderUnderMouse.Text
        Else
            s = "NOTHING"
        End If
        HisabSys.SystemData.HisabStatusBar.SetMsgText(s, False)

    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        MessageBox.Show("COLUMNClick")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Toggles collapsible groups and mirrors the new state into ChkBox9.
        LstView1.GroupsCollapsible = Not LstView1.GroupsCollapsible
        ChkBox9.Checked = LstView1.GroupsCollapsible
    End Sub

    Private Sub LstView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstView1.MouseDown

    End Sub
End Class
End Namespace
