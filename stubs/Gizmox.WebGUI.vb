' Stand-in for Visual WebGui (Gizmox.WebGUI.Forms and Gizmox.WebGUI.Common.Resources), the web
' framework that the controls are written for. No registry serves it. Its API mirrors Windows
' Forms, so each class here subclasses its System.Windows.Forms namesake and the controls draw in a
' real window; only what the library's files use and Windows Forms lacks is added. Skins
' (CustomTemplate), border colours and paging are the web renderer's and are only kept.
Imports System.ComponentModel
Imports System.Drawing
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Common.Resources
    ''' <summary>An image resource, named by its file's path.</summary>
    Public Class ResourceHandle
        Friend ReadOnly Image As Image

        Public Sub New(file As String)
            Image = Image.FromFile(file)
        End Sub
    End Class
End Namespace

Namespace Gizmox.WebGUI.Forms

#Region " Enumerations, with the values of their Windows Forms namesakes "
    <Flags>
    Public Enum AnchorStyles
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum HorizontalAlignment
        Center = 2
    End Enum

    Public Enum DataGridViewContentAlignment
        MiddleLeft = 16
        MiddleCenter = 32
    End Enum

    Public Enum DataGridViewTriState
        [True] = 1
        [False] = 2
    End Enum

    Public Enum DataGridViewAutoSizeColumnMode
        None = 1
        Fill = 16
    End Enum

    Public Enum DataGridViewCellBorderStyle
        None = 4
    End Enum

    Public Enum DataGridViewColumnSortMode
        NotSortable = 0
    End Enum

    Public Enum DataGridViewSelectionMode
        FullRowSelect = 1
    End Enum

    Public Enum ScrollBars
        Vertical = 2
    End Enum

    Public Enum SelectionMode
        MultiExtended = 3
    End Enum

    Public Enum AutoCompleteMode
        Suggest = 1
    End Enum

    Public Enum AutoCompleteSource
        ListItems = 256
    End Enum

    Public Enum RightToLeft
        Yes = 1
    End Enum

    ''' <summary>Solid and Inset are drawn as the Windows Forms single and 3D borders.</summary>
    Public Enum BorderStyle
        FixedSingle = 1
        Fixed3D = 2
        Solid = 1
        Inset = 2
    End Enum
#End Region

    Public Structure Padding
        Private ReadOnly _value As WF.Padding

        Public Sub New(all As Integer)
            _value = New WF.Padding(all)
        End Sub

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            _value = New WF.Padding(left, top, right, bottom)
        End Sub

        Public Shared Widening Operator CType(value As Padding) As WF.Padding
            Return value._value
        End Operator
    End Structure

    Public Class BorderColor
        Public Sub New(color As Color)
        End Sub
    End Class

    Public NotInheritable Class Cursors
        Public Shared ReadOnly Property WaitCursor As WF.Cursor = WF.Cursors.WaitCursor
        Public Shared ReadOnly Property [Default] As WF.Cursor = WF.Cursors.Default
    End Class

    Public Class KeyEventArgs
        Inherits WF.KeyEventArgs

        Public Sub New(keyData As WF.Keys)
            MyBase.New(keyData)
        End Sub
    End Class

    Public Class DataGridViewCellEventArgs
        Inherits WF.DataGridViewCellEventArgs

        Public Sub New(columnIndex As Integer, rowIndex As Integer)
            MyBase.New(columnIndex, rowIndex)
        End Sub
    End Class

    Public Class DataGridViewCellCancelEventArgs
        Inherits WF.DataGridViewCellCancelEventArgs

        Public Sub New(columnIndex As Integer, rowIndex As Integer)
            MyBase.New(columnIndex, rowIndex)
        End Sub
    End Class

    Public Class UserControl
        Inherits WF.UserControl
        Public Property CustomTemplate As String
    End Class

    Public Class Label
        Inherits WF.Label
        Public Property CustomTemplate As String
    End Class

    Public Class Button
        Inherits WF.Button
        Public Property CustomTemplate As String
    End Class

    Public Class CheckBox
        Inherits WF.CheckBox
        Public Property CustomTemplate As String
    End Class

    Public Class ToolTip
        Inherits WF.ToolTip
    End Class

    Public Class TextBox
        Inherits WF.TextBox
        Public Property CustomTemplate As String
        Public Property AllowDrag As Boolean
        Public Property BorderColor As BorderColor

        ''' <summary>Raised when Enter is pressed in the box.</summary>
        Public Event EnterKeyDown(objSender As Object, objArgs As KeyEventArgs)

        ''' <summary>A negative length means no limit.</summary>
        Public Shadows Property MaxLength As Integer
            Get
                Return MyBase.MaxLength
            End Get
            Set(value As Integer)
                ' Windows Forms' own TextBox throws ArgumentOutOfRangeException for a negative
                ' MaxLength; this one stores Integer.MaxValue instead, so reading it back never
                ' gives the negative number.
                MyBase.MaxLength = If(value < 0, Integer.MaxValue, value)
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(e As WF.KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = WF.Keys.Enter Then RaiseEvent EnterKeyDown(Me, New KeyEventArgs(e.KeyData))
        End Sub
    End Class

    Public Class ComboBox
        Inherits WF.ComboBox
        Public Property CustomTemplate As String
        Public Property AllowDrag As Boolean
    End Class

    Public Class ListBox
        Inherits WF.ListBox
        Public Property CustomTemplate As String

        Public Shadows ReadOnly Property Items As ObjectCollection
            Get
                Return CType(MyBase.Items, ObjectCollection)
            End Get
        End Property

        Protected Overrides Function CreateItemCollection() As WF.ListBox.ObjectCollection
            Return New ObjectCollection(Me)
        End Function

        Public Shadows Class ObjectCollection
            Inherits WF.ListBox.ObjectCollection

            Public Sub New(owner As ListBox)
                MyBase.New(owner)
            End Sub

            ''' <summary>Adds every item of the sequence.</summary>
            Public Overloads Sub AddRange(items As IEnumerable)
                MyBase.AddRange(items.Cast(Of Object)().ToArray())
            End Sub
        End Class
    End Class

    Public Class DataGridViewCellStyle
        Inherits WF.DataGridViewCellStyle
    End Class

    Public Class DataGridViewColumnHeaderCell
        Inherits WF.DataGridViewColumnHeaderCell
    End Class

    Public Class DataGridViewRow
        Inherits WF.DataGridViewRow
    End Class

    Public Class DataGridViewColumn
        Inherits WF.DataGridViewColumn
        Public Property CanGroupBy As Boolean
        Public Property AllowRowFiltering As Boolean

        Protected Sub New(cellTemplate As WF.DataGridViewCell)
            MyBase.New(cellTemplate)
        End Sub
    End Class

    Public Class DataGridViewTextBoxColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New WF.DataGridViewTextBoxCell())
        End Sub
    End Class

    Public Class DataGridViewCheckBoxColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New CheckBoxCell())
        End Sub

        ''' <summary>A tick box that the grid ticks on a click (DataGridView.OnCellClick), not the cell.</summary>
        Private Class CheckBoxCell
            Inherits WF.DataGridViewCheckBoxCell

            Protected Overrides Sub OnContentClick(e As WF.DataGridViewCellEventArgs)
            End Sub
        End Class
    End Class

    Public Class DataGridViewImageColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New ResourceImageCell())
        End Sub

        ''' <summary>An image cell whose value may be a ResourceHandle.</summary>
        Private Class ResourceImageCell
            Inherits WF.DataGridViewImageCell

            Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As WF.DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As WF.DataGridViewDataErrorContexts) As Object
                If TypeOf value Is Common.Resources.ResourceHandle Then Return CType(value, Common.Resources.ResourceHandle).Image
                Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            End Function
        End Class
    End Class

    Public Class DataGridView
        Inherits WF.DataGridView
        Public Property CustomTemplate As String
        Public Property AllowDrag As Boolean
        Public Property BorderColor As BorderColor
        Public Property ItemsPerPage As Integer

        Public Sub New()
            RowTemplate = New DataGridViewRow()
        End Sub

        ' The library's handlers take this namespace's event arguments, so the events are raised
        ' with them.
        ' A click on a tick box ticks or unticks it at once, so that CellClick reads the new state.
        Protected Overrides Sub OnCellClick(e As WF.DataGridViewCellEventArgs)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim cell = Rows(e.RowIndex).Cells(e.ColumnIndex)
                If TypeOf cell Is WF.DataGridViewCheckBoxCell AndAlso Not cell.ReadOnly Then cell.Value = Not CBool(cell.Value)
            End If
            MyBase.OnCellClick(New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
        End Sub

        ' A tick box is never edited: an edit would keep its own value and write it back over the
        ' click's when it ends.
        Protected Overrides Sub OnCellBeginEdit(e As WF.DataGridViewCellCancelEventArgs)
            e.Cancel = TypeOf Rows(e.RowIndex).Cells(e.ColumnIndex) Is WF.DataGridViewCheckBoxCell
            If e.Cancel Then Return
            Dim args As New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex)
            MyBase.OnCellBeginEdit(args)
            e.Cancel = args.Cancel
        End Sub
    End Class

End Namespace
