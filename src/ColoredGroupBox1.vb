' Draws a group box whose frame is a solid line in a chosen colour, with the caption on a patch of
' background colour that hides the frame behind it. OnPaint does all the drawing from the
' control's size, font and text, and the three properties only feed values into it.
Option Explicit On

Option Strict On
Imports System.Windows.Forms
Public Class ColoredGroupBox1 : Inherits GroupBox
    Private g_objBorderColor As Color
    Private g_intAddWidth As Integer = 0
    Private g_intAdjustHeight As Integer = 10

    Sub New()
        MyBase.New()
        g_objBorderColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' GroupBox's own OnPaint is not called, so the frame and caption come only from here. The
    ''' steps run frame, then caption patch, then text, so that the patch covers the top line of the
    ''' frame.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim objTextSize As Size = TextRenderer.MeasureText(MyBase.Text, Font)
        Dim textHeight As Integer
        Dim textWidth As Integer

        If MyBase.Text.Length <> 0 Then
            textHeight = objTextSize.Height
            textWidth = objTextSize.Width
        Else
            textHeight = g_intAdjustHeight
            textWidth = 0
        End If

        ' The frame starts at half the caption height, so its top line runs through the caption's
        ' middle. For example, text height 15 and Height 100 give borderTop CInt(7.5)=8 and
        ' borderHeight CInt(92.5)=92, both by banker's rounding. Max keeps the height at 0 when
        ' the control is shorter than that.
        Dim borderTop As Integer = CInt(textHeight / 2)
        Dim borderHeight As Integer = CInt(Math.Max(0, Height - textHeight / 2))
        If textHeight > Height - 1 Then
            objTextSize.Height = Height - 1
        End If

        ' Создание прямоугольника для границ
        Dim rect As New Rectangle(0, borderTop, Width, borderHeight)

        ' Рисование границ и задний фон заголовка
        Dim rect2 As New Rectangle(6, 0, textWidth + g_intAddWidth, objTextSize.Height)
        ControlPaint.DrawBorder(e.Graphics, rect, g_objBorderColor, ButtonBorderStyle.Solid)
        Using objBrush As New SolidBrush(BackColor)
            e.Graphics.FillRectangle(objBrush, rect2)
        End Using

        ' Введите подпись группы, как обычное поле.
        Using objBrush As New SolidBrush(ForeColor)
            e.Graphics.DrawString(Text, Font, objBrush, rect2)
        End Using
    End Sub

#Region "コントロール定義"

    ''' <summary>
    ''' A new colour is used from the next paint, because the setter does not repaint the control.
    ''' </summary>
    Public Property BorderColor As Color
        Get
            Return g_objBorderColor
        End Get
        Set(value As Color)
            g_objBorderColor = value
        End Set
    End Property

#End Region

    Public Property AddWidth As Integer
        Get
            Return g_intAddWidth
        End Get
        Set(value As Integer)
            g_intAddWidth = value
        End Set
    End Property

    Public Property AdjustHeight As Integer
        Get
            Return g_intAdjustHeight
        End Get
        Set(value As Integer)
            g_intAdjustHeight = value
        End Set
    End Property

End Class
