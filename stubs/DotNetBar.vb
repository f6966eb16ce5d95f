' Stand-in for DevComponents DotNetBar, a control library that no registry serves: the controls,
' the style manager and the enums that the program's designer files name, drawn with the system
' colours.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

    Public Enum eButtonColor
        BlueWithBackground
        OrangeWithBackground
    End Enum

    Public Enum eDotNetBarStyle
        StyleManagerControlled
    End Enum

    Public Enum eColorSchemePart
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eBorderType
        SingleLine
    End Enum

    ''' <summary>The sides of a panel that its border is drawn on.</summary>
    <Flags()>
    Public Enum eBorderSide
        None = 0
    End Enum

    ''' <summary>Sets the colour scheme that the DotNetBar controls of the program share.</summary>
    Public Class StyleManager
        Inherits Component
    End Class

    ''' <summary>A button with a colour table and a style.</summary>
    Public Class ButtonX
        Inherits Button

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
    End Class

    ''' <summary>A colour taken from a part of the colour scheme.</summary>
    Public Class SchemeColor
        Public Property ColorSchemePart As eColorSchemePart

        Public ReadOnly Property Color As Color
            Get
                Select Case ColorSchemePart
                    Case eColorSchemePart.PanelBackground
                        Return SystemColors.ControlLightLight
                    Case eColorSchemePart.PanelBackground2
                        Return SystemColors.Control
                    Case eColorSchemePart.PanelBorder
                        Return SystemColors.ControlDark
                    Case Else
                        Return SystemColors.ControlText
                End Select
            End Get
        End Property
    End Class

    ''' <summary>How a PanelEx draws its background, border and text.</summary>
    Public Class PanelStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New SchemeColor
        Public ReadOnly Property BackColor2 As New SchemeColor
        Public ReadOnly Property BorderColor As New SchemeColor
        Public ReadOnly Property ForeColor As New SchemeColor
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property GradientAngle As Integer
    End Class

    ''' <summary>
    ''' A panel that fills itself with its style's gradient and draws its Text. Its border goes on
    ''' the sides that BorderSide names, so None draws none.
    ''' </summary>
    Public Class PanelEx
        Inherits Panel

        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New PanelStyle

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If ClientRectangle.Width > 0 AndAlso ClientRectangle.Height > 0 Then
                Using back As New LinearGradientBrush(ClientRectangle, Style.BackColor1.Color, Style.BackColor2.Color, Style.GradientAngle)
                    e.Graphics.FillRectangle(back, ClientRectangle)
                End Using
            End If
            Using format As New StringFormat With {.Alignment = Style.Alignment, .LineAlignment = StringAlignment.Center},
                  fore As New SolidBrush(Style.ForeColor.Color)
                e.Graphics.DrawString(Text, Font, fore, ClientRectangle, format)
            End Using
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>
    ''' Shows a balloon with a control's caption and text while the pointer rests on that control.
    ''' BalloonDisplaying is raised with the balloon, a Form, before it shows.
    ''' </summary>
    Public Class BalloonTip
        Inherits Component

        Public Event BalloonDisplaying As EventHandler

        Private ReadOnly captions As New Dictionary(Of Control, String)
        Private ReadOnly texts As New Dictionary(Of Control, String)
        Private balloon As Form

        Public Sub SetBalloonCaption(ByVal control As Control, ByVal caption As String)
            captions(control) = caption
            Watch(control)
        End Sub

        Public Sub SetBalloonText(ByVal control As Control, ByVal text As String)
            texts(control) = text
            Watch(control)
        End Sub

        Private Sub Watch(ByVal control As Control)
            RemoveHandler control.MouseHover, AddressOf ShowBalloon
            RemoveHandler control.MouseLeave, AddressOf HideBalloon
            AddHandler control.MouseHover, AddressOf ShowBalloon
            AddHandler control.MouseLeave, AddressOf HideBalloon
        End Sub

        Private Sub ShowBalloon(ByVal sender As Object, ByVal e As EventArgs)
            Dim control As Control = CType(sender, Control)
            HideBalloon(sender, e)
            Dim caption As String = Nothing, text As String = Nothing
            captions.TryGetValue(control, caption)
            texts.TryGetValue(control, text)
            balloon = New Form With {.Text = caption, .FormBorderStyle = FormBorderStyle.FixedToolWindow,
                .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .AutoSize = True,
                .AutoSizeMode = AutoSizeMode.GrowAndShrink, .BackColor = SystemColors.Info,
                .Location = control.PointToScreen(New Point(0, control.Height))}
            balloon.Controls.Add(New Label With {.Text = text, .AutoSize = True, .MaximumSize = New Size(320, 0),
                .Padding = New Padding(8), .ForeColor = SystemColors.InfoText})
            RaiseEvent BalloonDisplaying(balloon, EventArgs.Empty)
            balloon.Show(control.FindForm())
        End Sub

        Private Sub HideBalloon(ByVal sender As Object, ByVal e As EventArgs)
            If balloon IsNot Nothing Then balloon.Close()
            balloon = Nothing
        End Sub
    End Class

End Namespace
