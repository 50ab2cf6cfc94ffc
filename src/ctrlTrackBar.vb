' Draws a trackbar itself with the themed track, tick and thumb parts whenever visual styles are
' supported, and falls back to the base control's painting otherwise. OnResize and the TickStyle
' setter lay out the track, thumb and tick-band rectangles from the client width and tick side.
' _placeThumb turns Value into the thumb's X, both on resize and on every value change. The mouse
' handlers keep hover and pressed flags, and OnPaint reads those flags together with the
' rectangles to choose the thumb's look.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles

Public Class ctrlTrackBar
    Inherits Windows.Forms.TrackBar

    ''' <summary>
    ''' True while the pointer is over the thumb and the control lacks focus; it selects the hot
    ''' thumb image.
    ''' </summary>
    Private ThumbHot As Boolean = False
    ''' <summary>
    ''' True only when a mouse press landed inside the thumb, until the button is released; a
    ''' pressed thumb is drawn Normal rather than Hot.
    ''' </summary>
    Private ThumbDown As Boolean = False
    ''' <summary>
    ''' Top and bottom tick bands, each 4 pixels high and as wide as the track; OnPaint draws tick
    ''' lines inside them.
    ''' </summary>
    Private TickRectTop As Rectangle
    Private TickRectBottom As Rectangle
    Private TrackRect As Rectangle
    Private ThumbRect As Rectangle


    ''' <summary>
    ''' Assigning TickStyle goes through this class's property, so OnResize runs and the rectangles
    ''' exist before the first paint.
    ''' </summary>
    Public Sub New()
        TickStyle = Windows.Forms.TickStyle.BottomRight
        ' UserPaint routes drawing to OnPaint below, and double buffering keeps the repeated
        ' invalidations from flickering.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.EnableNotifyMessage, True)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.UpdateStyles()

    End Sub

    <Browsable(True)> _
    <Category("Appearance")> _
    <DefaultValue(TickStyle.BottomRight)> _
    Public Overloads Property TickStyle() As TickStyle
        Get
            Return MyBase.TickStyle
        End Get
        Set(ByVal value As TickStyle)
            MyBase.TickStyle = value
            ' Track Y and the tick bands depend on which side has ticks, so the layout must be
            ' recomputed.
            OnResize(Nothing)
        End Set
    End Property

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' Without visual styles the rectangles are left untouched, because the base class paints
        ' and no layout is needed.
        If VisualStyleRenderer.IsSupported = False Then Return

        ' The track is inset 8 pixels on each side, so a width of 226 gives a track from 8
        ' spanning 210 pixels.
        TrackRect.X = 8
        TrackRect.Width = Me.ClientRectangle.Width - 16
        TrackRect.Height = 4
        ' Top ticks take the band at Y 6 to 10, so the track drops to 19 to clear them; otherwise
        ' it sits at 10.
        If TickStyle = TickStyle.Both Or TickStyle = TickStyle.TopLeft Then
            TrackRect.Y = 19
        Else
            TrackRect.Y = 10
        End If

        ThumbRect.Width = 10
        ThumbRect.Height = 22

        ' The 22-pixel thumb starts 8 pixels above the 4-pixel track, and sits at the value (at
        ' TrackRect.X for Minimum).
        ThumbRect.Y = TrackRect.Y - 8
        ' Thumb X scales with the client width, so a resize must re-place it just as a value
        ' change does.
        _placeThumb()

        If TickStyle = Windows.Forms.TickStyle.None Then Exit Sub
        TickRectTop.Height = 4
        TickRectTop.X = TrackRect.X
        TickRectTop.Width = TrackRect.Width
        TickRectTop.Y = 6

        TickRectBottom.Height = 4
        TickRectBottom.X = TrackRect.X
        TickRectBottom.Width = TrackRect.Width
        ' The bottom band begins one pixel under the thumb: track Y 10 gives thumb Y 2, thumb
        ' bottom 24 and band Y 25; with Both, track 19 gives a band at 34.
        TickRectBottom.Y = ThumbRect.Bottom + 1
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
        MyBase.OnValueChanged(e)
        If VisualStyleRenderer.IsSupported = False Then Exit Sub
        _placeThumb()
        Me.Invalidate()
    End Sub

    Private Sub _placeThumb()
        ' Value units per pixel over the width left after a 13-pixel margin on each side. With
        ' Minimum 0, Maximum 100 and width 226 this is 100 / 200 = 0.5, so Value 50 puts the thumb
        ' centre at 13 + 100 = 113 and its left edge at 108. With Maximum equal to Minimum the
        ' thumb stays at the left.
        Dim unitsPerPixel As Double = (Maximum - Minimum) / (Me.ClientRectangle.Width - 26)
        ' The 13-pixel margin matches TickZero in OnPaint, so the thumb's centre lines up with the
        ' tick for the same value.
        ThumbRect.X = 13 + If(unitsPerPixel = 0, 0, (Value / unitsPerPixel) - (Minimum / unitsPerPixel)) - (ThumbRect.Width / 2)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If VisualStyleRenderer.IsSupported = False Then Return
        ' A focused thumb is already drawn hot, so hover is only tracked without focus; it
        ' repaints on every move, even with no change.
        If Me.Focused = False Then
            If ThumbRect.Contains(e.X, e.Y) = True Then
                ThumbHot = True
            Else
                ThumbHot = False
            End If
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        ' The pointer left, so a thumb drawn hot while hovered is drawn plain again.
        If ThumbHot Then
            ThumbHot = False
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        If VisualStyleRenderer.IsSupported = False Then Exit Sub
        ' Clicks on the track outside the thumb leave ThumbDown false, so the thumb keeps its hot
        ' or normal look.
        If ThumbRect.Contains(e.X, e.Y) = True Then
            ThumbDown = True
        Else
            ThumbDown = False
        End If

        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)

        If VisualStyleRenderer.IsSupported = False Then Exit Sub
        ' Cleared wherever the button is released, including off the thumb.
        ThumbDown = False
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The empty Catch swallows any drawing exception, so a failed paint leaves the control
        ' partly drawn with no error raised.
        Try
            If VisualStyleRenderer.IsSupported = True Then
                ' The track is drawn first so that the ticks and the thumb paint over it.
                Dim VSR As New VisualStyleRenderer(VisualStyleElement.TrackBar.Track.Normal)
                VSR.DrawBackground(e.Graphics, TrackRect)



                If TickStyle <> TickStyle.None Then
                    Dim PenTicks As Pen
                    Dim TickLine(1) As Point
                    Dim TickZero As Integer            'as integer to avoid rounding problems

                    'This will calculate the position of the zero tick
                    Dim unitsPerPixel As Double = (Maximum - Minimum) / (Me.ClientRectangle.Width - 26)
                    ' Pixel where value zero would fall, so a tick for value i sits at TickZero +
                    ' i / unitsPerPixel. With Minimum 20 and unitsPerPixel 0.5 this is 13 - 40 =
                    ' -27, and the Minimum tick lands at -27 + 40 = 13.
                    TickZero = 13 - (Minimum / unitsPerPixel)
                    'Draw the ticks
                    PenTicks = New Pen(SystemColors.WindowText)
                    'the vertical position of the start of the ticks does not
                    'change, just do this once
                    If TickStyle = TickStyle.TopLeft Or TickStyle = TickStyle.Both Then
                        ' Top ticks all end at the band's bottom edge; inner ticks are 2 pixels
                        ' long and the ticks at Minimum and Maximum span the whole 4 pixels.
                        TickLine(1).Y = TickRectTop.Bottom
                        ' Stepping by TickFrequency can skip Maximum: Minimum 0, Maximum 10 and
                        ' frequency 3 give ticks 0, 3, 6 and 9, where only 0 is full length.
                        For i As Integer = Minimum To Maximum Step TickFrequency
                            If i > Minimum And i < Maximum Then
                                TickLine(0).Y = TickRectTop.Bottom - 2
                            Else
                                TickLine(0).Y = TickRectTop.Y
                            End If

                            ' With Minimum 20 and 0.5 units per pixel, value 30 maps to -27 + 60 =
                            ' 33.
                            TickLine(0).X = TickZero + CInt(i / unitsPerPixel)
                            TickLine(1).X = TickZero + CInt(i / unitsPerPixel)
                            e.Graphics.DrawLine(PenTicks, TickLine(0), TickLine(1))
                        Next
                    End If

                    If TickStyle = TickStyle.BottomRight Or TickStyle = TickStyle.Both Then
                        ' Bottom ticks all hang from the band's top edge, 2 pixels for inner
                        ' values and 4 at the end values.
                        TickLine(0).Y = TickRectBottom.Y
                        For i As Integer = Minimum To Maximum Step TickFrequency
                            If i > Minimum And i < Maximum Then
                                TickLine(1).Y = TickRectBottom.Y + 2
                            Else
                                TickLine(1).Y = TickRectBottom.Bottom
                            End If

                            TickLine(0).X = TickZero + CInt(i / unitsPerPixel)
                            TickLine(1).X = TickZero + CInt(i / unitsPerPixel)
                            e.Graphics.DrawLine(PenTicks, TickLine(0), TickLine(1))
                        Next
                    End If

                    PenTicks.Dispose()
                End If

                ' The thumb shape follows the tick side: it points down for BottomRight and up for
                ' TopLeft, and a plain thumb is used for None and Both.
                Select Case TickStyle
                    Case TickStyle.BottomRight
                        If Me.Enabled Then
                            ' Focus or hover makes the thumb hot, but a press overrides both and
                            ' shows it as Normal.
                            If (Me.Focused Or ThumbHot) And Not ThumbDown Then
                                VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.ThumbBottom.Hot)
                            Else
                                VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.ThumbBottom.Normal)
                            End If
                        Else
                            VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.ThumbBottom.Disabled)
                        End If
                    Case TickStyle.TopLeft
                        If Me.Enabled Then
                            If (Me.Focused Or ThumbHot) And Not ThumbDown Then
                                VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.ThumbTop.Hot)
                            Else
                                VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.ThumbTop.Normal)
                            End If
                        Else
                            VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.ThumbTop.Disabled)
                        End If
                    Case Else
                        If Me.Enabled Then
                            If (Me.Focused Or ThumbHot) And Not ThumbDown Then
                                VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.Thumb.Hot)
                            Else
                                VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.Thumb.Normal)
                            End If
                        Else
                            VSR = New VisualStyleRenderer(VisualStyleElement.TrackBar.Thumb.Disabled)
                        End If
                End Select

                ' The thumb is drawn last, so it covers any tick beneath it.
                VSR.DrawBackground(e.Graphics, ThumbRect)
            Else
                MyBase.OnPaint(e)
            End If
        Catch
        End Try
    End Sub

End Class
