' Stand-ins for the control arrays of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6),
' which this machine lacks. An array holds its controls by index (SetIndex, Item, GetIndex) and raises
' the events of its members with the member control as sender, as VB6 control arrays did.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray(Of T As Class)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly items As New Dictionary(Of Short, T)

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return items(Index)
            End Get
        End Property

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            items(Index) = o
            HookUpEvents(o)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            For Each p As KeyValuePair(Of Short, T) In items
                If p.Value Is o Then Return p.Key
            Next
            Return -1
        End Function

        ' Joins the member's events to the array's own.
        Protected Overridable Sub HookUpEvents(ByVal o As T)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)
        Public Event TextChanged As EventHandler
        Public Event Click As EventHandler
        Public Event Enter As EventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As TextBox)
            AddHandler o.TextChanged, Sub(s, e) RaiseEvent TextChanged(s, e)
            AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
            AddHandler o.Enter, AfterClick(Sub(s, e) RaiseEvent Enter(s, e))
            AddHandler o.KeyPress, Sub(s, e) RaiseEvent KeyPress(s, e)
        End Sub
        ' Mono grabs the mouse for a box that a click focuses once Enter returns: had the handler
        ' shown a modal box, that box took the button's release and every later click would come
        ' back to this box. The handler given runs once the click is handled (the program's plain
        ' boxes that prompt on Enter are joined through it too).
        Public Shared Function AfterClick(ByVal h As EventHandler) As EventHandler
            ' AfterClick belongs only to this stub; the library's TextBoxArray has no such member.
            Return Sub(s, e) CType(s, Control).BeginInvoke(h, s, e)
        End Function
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)
        Public Event CheckedChanged As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As RadioButton)
            AddHandler o.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
            AddHandler o.MouseDown, Sub(s, e) RaiseEvent MouseDown(s, e)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Event Click As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As Button)
            AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
        Public Event CheckStateChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As CheckBox)
            AddHandler o.CheckStateChanged, Sub(s, e) RaiseEvent CheckStateChanged(s, e)
        End Sub
    End Class

    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray(Of ToolStripMenuItem)
        Public Event Click As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As ToolStripMenuItem)
            AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub
    End Class

    Public Class TimerArray
        Inherits BaseControlArray(Of Timer)
        Public Event Tick As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As Timer)
            AddHandler o.Tick, Sub(s, e) RaiseEvent Tick(s, e)
        End Sub
    End Class

    Public Class ToolStripArray
        Inherits BaseControlArray(Of ToolStrip)
        Public Event ItemClicked As ToolStripItemClickedEventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookUpEvents(ByVal o As ToolStrip)
            AddHandler o.ItemClicked, Sub(s, e) RaiseEvent ItemClicked(s, e)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits BaseControlArray(Of ComboBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    ' The file list box of VB6: the names of the files in the folder Path.
    Public Class FileListBox
        Inherits ListBox

        Private path_ As String = ""

        Public Property Path As String
            Get
                Return path_
            End Get
            Set(ByVal value As String)
                path_ = value
                Refresh()
            End Set
        End Property

        Public Overrides Sub Refresh()
            ' Every file in the folder is listed, hidden and system files included, and no Pattern
            ' narrows the list. The library's FileListBox shows only the names that match its
            ' Pattern, which defaults to *.*, and leaves hidden and system files out unless its
            ' Hidden and System properties are set.
            Items.Clear()
            If IO.Directory.Exists(path_) Then
                For Each f As String In IO.Directory.GetFiles(path_)
                    Items.Add(IO.Path.GetFileName(f))
                Next
            End If
            MyBase.Refresh()
        End Sub
    End Class

End Namespace
