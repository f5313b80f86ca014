' Stand-in for the control arrays of Microsoft.VisualBasic.Compatibility.VB6, the VB6
' compatibility library, which is not to be had here: LabelArray and PictureBoxArray with the
' members that ScNet calls.
Imports System.ComponentModel

Namespace Compatibility.VB6

    ''' <summary>
    ''' A VB6 control array: elements by index, each element's events raised by the array with the
    ''' element as sender, and Load / Unload of elements copied from element 0.
    ''' </summary>
    Public MustInherit Class ControlArray(Of T As {Control, New})
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly Elements As New SortedDictionary(Of Short, T)

        ''' <summary>
        ''' Only these seven events, plus LoadCompleted on picture boxes, are passed on from the
        ''' elements, whereas the library's LabelArray and PictureBoxArray expose many more of their
        ''' controls' events.
        ''' </summary>
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event Paint As PaintEventHandler
        Public Event DragDrop As DragEventHandler

        Protected Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return Elements(Index)
            End Get
        End Property

        Public Sub SetIndex(ByVal Element As T, ByVal Index As Short)
            Elements(Index) = Element
            AddHandler Element.Click, Sub(sender, e) RaiseEvent Click(sender, e)
            AddHandler Element.DoubleClick, Sub(sender, e) RaiseEvent DoubleClick(sender, e)
            AddHandler Element.MouseDown, Sub(sender, e) RaiseEvent MouseDown(sender, e)
            AddHandler Element.MouseUp, Sub(sender, e) RaiseEvent MouseUp(sender, e)
            AddHandler Element.MouseMove, Sub(sender, e) RaiseEvent MouseMove(sender, e)
            AddHandler Element.Paint, Sub(sender, e) RaiseEvent Paint(sender, e)
            AddHandler Element.DragDrop, Sub(sender, e) RaiseEvent DragDrop(sender, e)
            Hook(Element)
        End Sub

        Public Function GetIndex(ByVal Element As Object) As Short
            For Each pair As KeyValuePair(Of Short, T) In Elements
                If pair.Value Is Element Then Return pair.Key
            Next
            Return -1
        End Function

        Public Function UBound() As Short
            Return Elements.Keys.Max()
        End Function

        ''' <summary>
        ''' As VB6's Load: a new hidden element in element 0's parent, with its position, size,
        ''' colours, font, border and text.
        ''' </summary>
        Public Sub Load(ByVal Index As Short)
            ' The new element takes only the properties set below from element 0, while the
            ' library's Load copies the model's properties in general, so any other setting of
            ' element 0 is not carried over in this stub.
            Dim model As T = Elements(0)
            Dim element As New T
            element.Visible = False
            element.Bounds = model.Bounds
            element.ForeColor = model.ForeColor
            element.BackColor = model.BackColor
            element.Font = model.Font
            element.Text = model.Text
            element.Tag = model.Tag
            CopyLook(model, element)
            model.Parent.Controls.Add(element)
            SetIndex(element, Index)
        End Sub

        Public Sub Unload(ByVal Index As Short)
            Dim element As T = Elements(Index)
            Elements.Remove(Index)
            element.Parent.Controls.Remove(element)
            element.Dispose()
        End Sub

        Protected MustOverride Sub CopyLook(ByVal Model As T, ByVal Element As T)

        Protected Overridable Sub Hook(ByVal Element As T)
        End Sub

    End Class

    Public Class LabelArray
        Inherits ControlArray(Of Label)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub CopyLook(ByVal Model As Label, ByVal Element As Label)
            Element.BorderStyle = Model.BorderStyle
            Element.TextAlign = Model.TextAlign
        End Sub

    End Class

    Public Class PictureBoxArray
        Inherits ControlArray(Of PictureBox)

        Public Event LoadCompleted As AsyncCompletedEventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub CopyLook(ByVal Model As PictureBox, ByVal Element As PictureBox)
            Element.BorderStyle = Model.BorderStyle
            Element.SizeMode = Model.SizeMode
        End Sub

        Protected Overrides Sub Hook(ByVal Element As PictureBox)
            AddHandler Element.LoadCompleted, Sub(sender, e) RaiseEvent LoadCompleted(sender, e)
        End Sub

    End Class

End Namespace
