' Stands in for LabelArray, TextBoxArray, ComboBoxArray, GroupBoxArray, RadioButtonArray and
' PanelArray of Microsoft.VisualBasic.Compatibility.VB6: the control arrays the form designers
' build (New(IContainer), BeginInit, SetIndex per element, EndInit) and the code indexes.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>What the six arrays share: elements of one control type, indexed by Short.</summary>
    Public MustInherit Class ControlArrayOf(Of T As Control)
        Inherits BaseControlArray

        Protected Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return CType(BaseGetItem(Index), T)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(T)
        End Function

        ''' <summary>No event of the element is handled through the array unless a subclass says so.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        End Sub
    End Class

    Public Class LabelArray
        Inherits ControlArrayOf(Of Label)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits ControlArrayOf(Of GroupBox)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PanelArray
        Inherits ControlArrayOf(Of Panel)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits ControlArrayOf(Of TextBox)

        Public Event Leave As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>The element is passed on as the sender.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, TextBox).Leave, Sub(sender, e) RaiseEvent Leave(sender, e)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits ControlArrayOf(Of ComboBox)

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>The element is passed on as the sender.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, ComboBox).SelectedIndexChanged, Sub(sender, e) RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits ControlArrayOf(Of RadioButton)

        Public Event CheckedChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>The element is passed on as the sender.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, RadioButton).CheckedChanged, Sub(sender, e) RaiseEvent CheckedChanged(sender, e)
        End Sub
    End Class

End Namespace
