Imports System.Collections
Imports System.ComponentModel

' Stand-in for ObjectListView (BrightIdeasSoftware), which no package registry here serves: only
' the members that QuickAccessBar calls, on a plain ListView.
Namespace BrightIdeasSoftware

    ''' <summary>
    ''' A ListView that shows a list of objects: a column's text is the property that its AspectName
    ''' names, and a row's check box shows and sets the property that CheckedAspectName names.
    ''' </summary>
    Public Class ObjectListView
        Inherits ListView
        Implements ISupportInitialize

        Private vAllColumns As New List(Of OLVColumn)
        Private vCheckedAspectName As String = ""
        ''' <summary>
        ''' Stored only: nothing in this stub reads it, unlike ObjectListView, where this setting
        ''' changes how the column headers are drawn.
        ''' </summary>
        Private vHeaderUsesThemes As Boolean
        Private vObjects As New ArrayList
        Private vFilling As Boolean

        Public ReadOnly Property AllColumns As List(Of OLVColumn)
            Get
                Return vAllColumns
            End Get
        End Property

        Public Property CheckedAspectName As String
            Get
                Return vCheckedAspectName
            End Get
            Set(ByVal value As String)
                vCheckedAspectName = value
            End Set
        End Property

        Public Property HeaderUsesThemes As Boolean
            Get
                Return vHeaderUsesThemes
            End Get
            Set(ByVal value As Boolean)
                vHeaderUsesThemes = value
            End Set
        End Property

        Public ReadOnly Property Objects As IEnumerable
            Get
                Return vObjects
            End Get
        End Property

        Public Property SelectedObject As Object
            Get
                If SelectedItems.Count = 0 Then Return Nothing
                Return SelectedItems(0).Tag
            End Get
            Set(ByVal value As Object)
                SelectedIndex = vObjects.IndexOf(value)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                If SelectedIndices.Count = 0 Then Return -1
                Return SelectedIndices(0)
            End Get
            Set(ByVal value As Integer)
                SelectedItems.Clear()
                For Each iItem As ListViewItem In Items
                    iItem.Selected = (iItem.Index = value)
                Next
                If value >= 0 AndAlso value < Items.Count Then
                    FocusedItem = Items(value)
                    EnsureVisible(value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Shows these objects, one row each, in their order.
        ''' </summary>
        Public Sub SetObjects(ByVal iObjects As IEnumerable)
            vFilling = True
            BeginUpdate()
            Items.Clear()
            vObjects = New ArrayList
            For Each iObject As Object In iObjects
                vObjects.Add(iObject)
                Dim iItem As New ListViewItem(AspectText(iObject, 0))
                For iColumn As Integer = 1 To Columns.Count - 1
                    iItem.SubItems.Add(AspectText(iObject, iColumn))
                Next
                iItem.Tag = iObject
                If CheckBoxes AndAlso vCheckedAspectName <> "" Then
                    iItem.Checked = CBool(GetAspect(iObject, vCheckedAspectName))
                End If
                Items.Add(iItem)
            Next
            EndUpdate()
            vFilling = False
        End Sub

        Private Function AspectText(ByVal iObject As Object, ByVal iColumn As Integer) As String
            Dim iOlvColumn As OLVColumn = TryCast(Columns(iColumn), OLVColumn)
            If iOlvColumn Is Nothing OrElse String.IsNullOrEmpty(iOlvColumn.AspectName) Then Return iObject.ToString
            Dim iAspect As Object = GetAspect(iObject, iOlvColumn.AspectName)
            Return If(iAspect Is Nothing, "", iAspect.ToString)
        End Function

        Private Shared Function GetAspect(ByVal iObject As Object, ByVal iName As String) As Object
            ' Only a single property name is looked up here, where ObjectListView also follows a
            ' dotted name through one property after another.
            Return iObject.GetType.GetProperty(iName).GetValue(iObject, Nothing)
        End Function

        Protected Overrides Sub OnItemChecked(ByVal e As ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            If Not vFilling AndAlso vCheckedAspectName <> "" AndAlso e.Item.Tag IsNot Nothing Then
                e.Item.Tag.GetType.GetProperty(vCheckedAspectName).SetValue(e.Item.Tag, e.Item.Checked, Nothing)
            End If
        End Sub

        Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawColumnHeader(e)
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
            ' In the details view the cells are drawn one by one below.
            e.DrawDefault = (View <> View.Details)
            MyBase.OnDrawItem(e)
        End Sub

        ''' <summary>
        ''' A cell goes through its column's Renderer; the first cell's check box is drawn here.
        ''' </summary>
        Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
            Dim iColumn As OLVColumn = TryCast(Columns(e.ColumnIndex), OLVColumn)
            If iColumn Is Nothing OrElse iColumn.Renderer Is Nothing Then
                e.DrawDefault = True
                Exit Sub
            End If
            Dim r As Rectangle = e.Bounds
            If e.ColumnIndex = 0 Then r.Width = iColumn.Width
            If e.ColumnIndex = 0 AndAlso CheckBoxes Then
                e.Graphics.FillRectangle(New SolidBrush(BackColor), r.X, r.Y, 20, r.Height)
                Dim iState As VisualStyles.CheckBoxState = If(e.Item.Checked, VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal)
                CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(r.X + 3, r.Y + (r.Height - 13) \ 2), iState)
                r = New Rectangle(r.X + 20, r.Y, r.Width - 20, r.Height)
            End If
            iColumn.Renderer.ListView = Me
            iColumn.Renderer.RowObject = e.Item.Tag
            iColumn.Renderer.Aspect = e.SubItem.Text
            iColumn.Renderer.IsItemSelected = e.Item.Selected
            iColumn.Renderer.Render(e.Graphics, r)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Dim iFree As Integer = ClientSize.Width
            For Each iColumn As ColumnHeader In Columns
                If Not (TypeOf iColumn Is OLVColumn AndAlso CType(iColumn, OLVColumn).FillsFreeSpace) Then iFree -= iColumn.Width
            Next
            For Each iColumn As ColumnHeader In Columns
                ' Every filling column gets all of the free width, at least 20 pixels, where
                ' ObjectListView shares the free space among its filling columns.
                If TypeOf iColumn Is OLVColumn AndAlso CType(iColumn, OLVColumn).FillsFreeSpace Then iColumn.Width = Math.Max(iFree, 20)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            OnResize(EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' A column whose text is the property that AspectName names.
    ''' </summary>
    Public Class OLVColumn
        Inherits ColumnHeader

        Public Property AspectName As String
        Public Property FillsFreeSpace As Boolean
        ''' <summary>
        ''' Stored only: this stub has no cell editing, which ObjectListView offers for editable
        ''' columns.
        ''' </summary>
        Public Property IsEditable As Boolean
        Public Property Renderer As BaseRenderer
    End Class

    ''' <summary>
    ''' Draws one cell. The list sets the row's object, its text and whether it is selected, then
    ''' calls Render with the cell's rectangle.
    ''' </summary>
    Public Class BaseRenderer
        Inherits Component

        Public Property ListView As ObjectListView
        Public Property RowObject As Object
        Public Property Aspect As Object
        Public Property IsItemSelected As Boolean

        Public Overridable Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            TextRenderer.DrawText(g, Convert.ToString(Aspect), ListView.Font, r, ListView.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class
End Namespace
