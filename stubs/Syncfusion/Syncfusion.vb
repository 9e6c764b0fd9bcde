' Stand-in for the Syncfusion tools library: toolbars of bar items, a two-panel split container and
' gradient brush settings, built on Windows Forms (ToolStrip, Panel, Splitter).
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO

Namespace Syncfusion.Drawing

    Public Enum GradientStyle
        Horizontal
        Vertical
        Rectangle
    End Enum

    ' Only the lighter end colour is used: it becomes the panel's back colour.
    Public Class BrushInfo
        Friend ReadOnly BackColor As Color

        Public Sub New(style As GradientStyle, color1 As Color, color2 As Color)
            BackColor = color2
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms

    Public Enum VisualStyle
        Office2010
        Metro
    End Enum

End Namespace

Namespace Syncfusion.Windows.Forms.Tools.Enums

    Public Enum Style
        Office2010
        Metro
    End Enum

End Namespace

Namespace Syncfusion.Windows.Forms.Tools

    Public Class SplitterPanelAdv
        Inherits Panel
        Private bg As Global.Syncfusion.Drawing.BrushInfo

        Public Property BackgroundColor As Global.Syncfusion.Drawing.BrushInfo
            Get
                Return bg
            End Get
            Set(value As Global.Syncfusion.Drawing.BrushInfo)
                bg = value
                BackColor = value.BackColor
            End Set
        End Property
    End Class

    ' Two panels and a splitter the user can drag. Orientation Horizontal (the default) puts the
    ' panels side by side, Vertical one above the other; SplitterDistance is Panel1's width or height.
    Public Class SplitContainerAdv
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Panel1 As New SplitterPanelAdv
        Public ReadOnly Property Panel2 As New SplitterPanelAdv
        ''' <summary>
        ''' BackgroundColor, HotBackgroundColor and Style are only stored in this stub and nothing
        ''' is painted with them, while Syncfusion colours the container and its splitter from them.
        ''' </summary>
        Public Property BackgroundColor As Global.Syncfusion.Drawing.BrushInfo
        Public Property HotBackgroundColor As Global.Syncfusion.Drawing.BrushInfo
        Public Property Style As Enums.Style
        Private ReadOnly bar As New Splitter
        Private orient As Global.System.Windows.Forms.Orientation

        Public Sub New()
            Panel1.Dock = DockStyle.Left
            Panel2.Dock = DockStyle.Fill
            Controls.AddRange({Panel2, bar, Panel1})
        End Sub

        Public Property Orientation As Global.System.Windows.Forms.Orientation
            Get
                Return orient
            End Get
            Set(value As Global.System.Windows.Forms.Orientation)
                orient = value
                Panel1.Dock = If(value = Global.System.Windows.Forms.Orientation.Horizontal, DockStyle.Left, DockStyle.Top)
                bar.Dock = Panel1.Dock
            End Set
        End Property

        Public Property SplitterDistance As Integer
            Get
                Return If(Panel1.Dock = DockStyle.Left, Panel1.Width, Panel1.Height)
            End Get
            Set(value As Integer)
                If Panel1.Dock = DockStyle.Left Then Panel1.Width = value Else Panel1.Height = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Tools.XPMenus

    Public Enum PaintStyle
        Custom
        ImageAndText
        Image
    End Enum

    ' An image read from resources, where it is stored as PNG bytes.
    <TypeConverter(GetType(ImageExtConverter))>
    Public Class ImageExt
        Public ReadOnly Property Image As Image

        Public Sub New(img As Image)
            Image = img
        End Sub
    End Class

    Public Class ImageExtConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(Byte()) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            Dim b = TryCast(value, Byte())
            If b Is Nothing Then Return MyBase.ConvertFrom(context, culture, value)
            Return New ImageExt(New Bitmap(New MemoryStream(b)))
        End Function
    End Class

    ' A toolbar button; Click, Enabled and PerformClick come from ToolStripButton.
    Public Class BarItem
        Inherits ToolStripButton

        Public Property BarName As String
        Public Property ID As String
        ''' <summary>
        ''' ShowToolTipInPopUp and SizeToFit are only stored here and change nothing about the
        ''' button, unlike in Syncfusion.
        ''' </summary>
        Public Property ShowToolTipInPopUp As Boolean
        Public Property SizeToFit As Boolean
        Private img As ImageExt
        Private ps As PaintStyle = XPMenus.PaintStyle.ImageAndText

        Public Shadows Property Image As ImageExt
            Get
                Return img
            End Get
            Set(value As ImageExt)
                img = value
                MyBase.Image = value?.Image
            End Set
        End Property

        Public Property CustomTextFont As Font
            Get
                Return Font
            End Get
            Set(value As Font)
                Font = value
            End Set
        End Property

        ' Image shows the image alone; the other styles show image and text.
        Public Property PaintStyle As PaintStyle
            Get
                Return ps
            End Get
            Set(value As PaintStyle)
                ps = value
                DisplayStyle = If(value = XPMenus.PaintStyle.Image, ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.ImageAndText)
            End Set
        End Property

        ' Mono's PerformClick also clicks an item whose toolbar is disabled.
        Protected Overrides Sub OnClick(e As EventArgs)
            If Enabled Then MyBase.OnClick(e)
        End Sub

        Public Property Tooltip As String
            Get
                Return ToolTipText
            End Get
            Set(value As String)
                ToolTipText = value
            End Set
        End Property
    End Class

    ' A title on a toolbar.
    Public Class StaticBarItem
        Inherits BarItem
    End Class

    ' A list whose AddRange makes the toolbar show its items again.
    Public Class BarList(Of T)
        Inherits List(Of T)
        Private ReadOnly owner As XPToolBar

        Friend Sub New(owner As XPToolBar)
            Me.owner = owner
        End Sub

        ''' <summary>
        ''' Only AddRange refreshes the toolbar in this stub, so Add, Insert or Remove on Items or
        ''' SeparatorIndices leave the shown buttons unchanged, while Syncfusion's bar shows a
        ''' change made in any of these ways.
        ''' </summary>
        Public Shadows Sub AddRange(values As IEnumerable(Of T))
            MyBase.AddRange(values)
            owner.ShowItems()
        End Sub
    End Class

    Public Class Bar
        Public Property BarName As String
        Public Property Manager As Object
        Public ReadOnly Property Items As BarList(Of BarItem)
        Public ReadOnly Property SeparatorIndices As BarList(Of Integer)

        Friend Sub New(owner As XPToolBar)
            Items = New BarList(Of BarItem)(owner)
            SeparatorIndices = New BarList(Of Integer)(owner)
        End Sub
    End Class

    Public Class XPToolBar
        Inherits ToolStrip

        Public ReadOnly Property Bar As Bar
        ''' <summary>
        ''' MetroColor and Style are only stored here and the ToolStrip keeps its own look, unlike
        ''' Syncfusion, which draws the bar in that colour and style.
        ''' </summary>
        Public Property MetroColor As Color
        Public Property Style As VisualStyle

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
            Bar = New Bar(Me)
            GripStyle = ToolStripGripStyle.Hidden
        End Sub

        Public ReadOnly Property SeparatorIndices As BarList(Of Integer)
            Get
                Return Bar.SeparatorIndices
            End Get
        End Property

        ' The bar's items, with a separator before each index in SeparatorIndices.
        Friend Sub ShowItems()
            Items.Clear()
            For i = 0 To Bar.Items.Count - 1
                If i > 0 AndAlso Bar.SeparatorIndices.Contains(i) Then Items.Add(New ToolStripSeparator())
                Items.Add(Bar.Items(i))
            Next
        End Sub
    End Class

End Namespace
