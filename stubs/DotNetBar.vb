' Replacement for the DotNetBar controls that FormHelp uses (a commercial control library that
' no registry serves): a tab control with one panel per tab, panels that paint their style's
' colours, a text box with a border setting, and a balloon popup that closes by itself.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

    Public Enum eTabLayoutType
        FixedWithNavigationBox = 0
    End Enum

    Public Enum eBorderType
        None = 0
        SingleLine = 1
    End Enum

    <Flags>
    Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
    End Enum

    Public Enum eCornerType
        Square = 0
    End Enum

    Public Enum eTabItemColor
        [Default] = 0
        Yellow = 1
    End Enum

    Public Enum eBallonStyle
        Balloon = 0
        Alert = 1
    End Enum

    Public Enum eAlertAnimation
        None = 0
        TopToBottom = 1
    End Enum

    Public Class StyleColor
        Public Property Color As Color
    End Class

    Public Class PanelStyle
        Public ReadOnly Property BackColor1 As New StyleColor
        Public ReadOnly Property BackColor2 As New StyleColor
        Public ReadOnly Property BorderColor As New StyleColor
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property GradientAngle As Integer
    End Class

    Public Class TabItem
        Inherits Component

        Friend Owner As TabControl

        Public Property AttachedControl As Control
        Public Property Name As String
        Public Property Text As String
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        ''' <summary>
        ''' PredefinedColor is only stored and never read here; DotNetBar's TabItem takes its colour
        ''' scheme from it.
        ''' </summary>
        Public Property PredefinedColor As eTabItemColor
        Public Property TextColor As Color = Color.Black

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsSelected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTabIndex = Owner.Tabs.IndexOf(Me)
            End Get
        End Property
    End Class

    Public Class TabItemCollection
        Inherits List(Of TabItem)

        Private ReadOnly owner As TabControl

        Friend Sub New(tabControl As TabControl)
            owner = tabControl
        End Sub

        Public Shadows Sub Add(item As TabItem)
            MyBase.Add(item)
            item.Owner = owner
            owner.ShowSelected()
        End Sub
    End Class

    ' Shows the attached panel of the selected tab below a strip with one tab per item.
    Public Class TabControl
        Inherits Control
        Implements ISupportInitialize

        Private Const StripHeight As Integer = 26
        Private _selectedTabIndex As Integer = -1

        Public ReadOnly Property Tabs As TabItemCollection
        ''' <summary>
        ''' CanReorderTabs and TabLayoutType are only stored. Tabs here cannot be dragged into a new
        ''' order and have no navigation box; each one is a fixed 90 pixels wide. DotNetBar's
        ''' TabControl lets the user reorder tabs when CanReorderTabs is set and lays out its strip
        ''' by TabLayoutType.
        ''' </summary>
        Public Property CanReorderTabs As Boolean
        Public Property SelectedTabFont As Font
        Public Property TabLayoutType As eTabLayoutType

        Public Sub New()
            Tabs = New TabItemCollection(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property SelectedTabIndex As Integer
            Get
                Return _selectedTabIndex
            End Get
            Set(value As Integer)
                _selectedTabIndex = value
                ShowSelected()
            End Set
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Return New Rectangle(0, StripHeight, Width, Math.Max(0, Height - StripHeight))
            End Get
        End Property

        Friend Sub ShowSelected()
            For i As Integer = 0 To Tabs.Count - 1
                If Tabs(i).AttachedControl IsNot Nothing Then Tabs(i).AttachedControl.Visible = (i = _selectedTabIndex)
            Next
            Invalidate()
        End Sub

        Private Function TabBounds(index As Integer) As Rectangle
            Dim width As Integer = 90
            Return New Rectangle(index * width, 0, width, StripHeight)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For i As Integer = 0 To Tabs.Count - 1
                Dim item As TabItem = Tabs(i)
                Dim box As Rectangle = TabBounds(i)
                Dim back As Color = If(item.BackColor.IsEmpty, SystemColors.Control, item.BackColor)
                Using brush As New SolidBrush(back)
                    e.Graphics.FillRectangle(brush, box)
                End Using
                e.Graphics.DrawRectangle(SystemPens.ControlDark, box.X, box.Y, box.Width - 1, box.Height - 1)
                Dim tabFont As Font = If(i = _selectedTabIndex AndAlso SelectedTabFont IsNot Nothing, SelectedTabFont, Font)
                TextRenderer.DrawText(e.Graphics, item.Text, tabFont, box, item.TextColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For i As Integer = 0 To Tabs.Count - 1
                If TabBounds(i).Contains(e.Location) Then SelectedTabIndex = i
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Paints its style: a gradient from BackColor1 to BackColor2, and the border on its sides.
    Public Class TabControlPanel
        Inherits Panel

        Public ReadOnly Property Style As New PanelStyle
        Public Property TabItem As TabItem

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            If Width = 0 OrElse Height = 0 Then Return
            Using brush As New LinearGradientBrush(ClientRectangle, Style.BackColor1.Color, Style.BackColor2.Color, Style.GradientAngle)
                e.Graphics.FillRectangle(brush, ClientRectangle)
            End Using
            If Style.Border = eBorderType.None Then Return
            Using pen As New Pen(Style.BorderColor.Color)
                If Style.BorderSide.HasFlag(eBorderSide.Left) Then e.Graphics.DrawLine(pen, 0, 0, 0, Height - 1)
                If Style.BorderSide.HasFlag(eBorderSide.Right) Then e.Graphics.DrawLine(pen, Width - 1, 0, Width - 1, Height - 1)
                If Style.BorderSide.HasFlag(eBorderSide.Top) Then e.Graphics.DrawLine(pen, 0, 0, Width - 1, 0)
                If Style.BorderSide.HasFlag(eBorderSide.Bottom) Then e.Graphics.DrawLine(pen, 0, Height - 1, Width - 1, Height - 1)
            End Using
        End Sub
    End Class

    ' A small popup with a caption image, a caption and a text, shown beside a control without
    ' taking the focus.
    Public Class Balloon
        Inherits Form

        Private ReadOnly closeTimer As New Timer

        ''' <summary>
        ''' Style and AlertAnimation are never read. This popup is always a plain rectangle that
        ''' appears at once. DotNetBar's Balloon draws a pointing tip for the Balloon style and
        ''' slides in for TopToBottom.
        ''' </summary>
        Public Property Style As eBallonStyle
        Public Property CaptionImage As Image
        Public Property CaptionText As String
        Public Property AlertAnimation As eAlertAnimation
        Public Property AutoClose As Boolean
        Public Property AutoCloseTimeOut As Integer
        Public Property TipOffset As Integer = 16
        Public Property TipLength As Integer = 10

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            BackColor = SystemColors.Info
            AddHandler closeTimer.Tick, Sub() Close()
        End Sub

        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property

        ' Sizes the popup to its caption and its text, wrapped at 250 pixels.
        Public Sub AutoResize()
            Dim textSize As Size = TextRenderer.MeasureText(Text, Font, New Size(250, 0), TextFormatFlags.WordBreak)
            Size = New Size(Math.Max(textSize.Width, 250) + 16, textSize.Height + CaptionHeight() + 16)
        End Sub

        Private Function CaptionHeight() As Integer
            Return Math.Max(If(CaptionImage Is Nothing, 0, CaptionImage.Height), Font.Height) + 6
        End Function

        Public Overloads Sub Show(control As Control, focus As Boolean)
            Dim bounds As Rectangle = control.RectangleToScreen(control.ClientRectangle)
            Location = New Point(bounds.Left - Width - TipLength, Control.MousePosition.Y - TipOffset)
            If AutoClose Then
                closeTimer.Interval = Math.Max(1, AutoCloseTimeOut) * 1000
                closeTimer.Start()
            End If
            Show()
            If focus Then Activate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawRectangle(SystemPens.WindowFrame, 0, 0, Width - 1, Height - 1)
            Dim x As Integer = 8
            If CaptionImage IsNot Nothing Then
                e.Graphics.DrawImage(CaptionImage, 8, 8)
                x += CaptionImage.Width + 4
            End If
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, CaptionText, bold, New Point(x, 8), ForeColor)
            End Using
            TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(8, 8 + CaptionHeight(), Width - 16, Height - 16 - CaptionHeight()), ForeColor, TextFormatFlags.WordBreak)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then closeTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' Holds what the designer sets; BalloonDisplaying is raised before a balloon shows.
    Public Class BalloonTip
        Inherits Component

        ''' <summary>
        ''' Nothing here shows a balloon or raises BalloonDisplaying. DotNetBar's BalloonTip shows
        ''' balloons for the controls it is given and raises this event first.
        ''' </summary>
        Public Property AutoCloseTimeOut As Integer
        Public Property CaptionImage As Image
        Public Property Enabled As Boolean = True
        Public Property ShowBalloonOnFocus As Boolean
        Public Property BalloonControl As Balloon

        Public Event BalloonDisplaying(sender As Object, e As EventArgs)
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Class BorderSettings
        Public Property [Class] As String
        Public Property CornerType As eCornerType
    End Class

    Public Class TextBoxX
        Inherits TextBox

        ''' <summary>
        ''' Border is kept but not drawn, so the box keeps the plain TextBox border. DotNetBar's
        ''' TextBoxX draws the border that these settings describe.
        ''' </summary>
        Public ReadOnly Property Border As New BorderSettings
    End Class

End Namespace
