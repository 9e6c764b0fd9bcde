' Stand-in for the C1Ribbon control library: a ribbon docked on top, made of a Windows Forms TabControl
' whose pages hold groups of image buttons.
Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    Public Class C1Ribbon
        Inherits TabControl
        Implements ISupportInitialize

        Public Property ApplicationMenuHolder As RibbonApplicationMenu
        Public Property ConfigToolBarHolder As RibbonConfigToolBar
        Public Property QatHolder As RibbonQat
        Public ReadOnly Property Tabs As TabPageCollection = TabPages

        Public Sub New()
            Dock = DockStyle.Top
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RibbonTab
        Inherits TabPage

        Public ReadOnly Property Groups As ControlCollection = Controls

        ' Groups stand side by side in the order they were added.
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            e.Control.Dock = DockStyle.Left
            e.Control.BringToFront()
        End Sub
    End Class

    Public Class RibbonGroup
        Inherits GroupBox

        Public ReadOnly Property Items As ControlCollection = Controls

        ' Buttons in a row under the caption; the group is as wide as they are (or its caption).
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            Dim x = 6
            For Each c As Control In Controls
                c.Location = New Point(x, 20)
                x += c.Width + 4
            Next
            Width = Math.Max(x + 2, TextRenderer.MeasureText(Text, Font).Width + 16)
            MyBase.OnLayout(e)
        End Sub
    End Class

    ' A button without text: its large image is what the user clicks.
    Public Class RibbonButton
        Inherits Button

        Public Property SmallImage As Image

        Public Property LargeImage As Image
            Get
                Return Image
            End Get
            Set(value As Image)
                Image = value
                If value IsNot Nothing Then Size = value.Size + New Size(12, 12)
            End Set
        End Property
    End Class

    Public Class RibbonApplicationMenu
        Public Property Name As String
        Public Property LargeImage As Image
    End Class

    Public Class RibbonConfigToolBar
        Public Property Name As String
    End Class

    Public Class RibbonQat
        Public Property Name As String
    End Class

End Namespace
