''' <summary>
''' Draws two charts onto the Graphics passed at construction: a medal amplitude trace against game
''' number, and a 40-row grid of recent bonuses with their intervals. Both methods read shared
''' AppState values (QuietMode, GameNo, MedalHistory, BonusHistory, BonusIntervals) and draw at
''' fixed pixel positions, so the target surface must match that layout. Both also use the shared
''' dotted gridPen and set its dash style before drawing. Any exception raised while drawing is
''' shown in a message box and is not passed to the caller.
''' </summary>
Public Class ChartPainter
    Dim gridPen As New Pen(Color.Gray)
    Dim blackFont As New Font("Times New Roman", 8)
    Dim g As Graphics
    Dim gray_pen As New Pen(Color.Gray)

    ' Constructor.
    Sub New(ByRef graphics_object As Graphics)
        ' Every draw call goes to this Graphics, so it must stay valid while either method runs.
        g = graphics_object
    End Sub

    ''' <summary>
    ''' When drawGrid is True, the grid, axes and scale labels are drawn before the trace.
    ''' Otherwise only the trace is drawn over what is already there.
    ''' </summary>
    Public Sub DrawAmplitudeChart(ByVal drawGrid As Boolean)
        Try
            ' Quiet mode skips all drawing by jumping to the label at the end.
            If AppState.QuietMode Then GoTo nextStep

            Dim x0 As Integer
            Dim x_max As Integer
            Dim i As Integer

            Dim y0 As Integer
            Dim y_range As Integer

            Dim tleft As Integer
            Dim last_plot As Integer

            Dim iline As Integer
            Dim vline() As Integer

            ' The zero line is at y0, and the time axis runs x_max pixels from x0; y_range is the
            ' full height, 100 pixels above and below zero.
            x0 = 215
            y0 = 570
            x_max = 480

            y_range = 200
            ' One vertical offset per pixel column, indices 0 to x_max.
            ReDim vline(x_max)

            gridPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

            If (drawGrid = True) Then
                ' Dotted lines at half and quarter range mark ±8000 and ±4000, and the zero line
                ' is drawn twice to make it two pixels thick.
                g.DrawLine(gridPen, x0, CInt(y0 - y_range / 2), x0 + x_max, CInt(y0 - y_range / 2))
                g.DrawLine(gridPen, x0, CInt(y0 - y_range / 4), x0 + x_max, CInt(y0 - y_range / 4))
                g.DrawLine(Pens.Black, x0, y0, x0 + x_max, y0)  'line y0
                g.DrawLine(Pens.Black, x0, y0 + 1, x0 + x_max, y0 + 1)  'line y0

                g.DrawLine(gridPen, x0, CInt(y0 + y_range / 4), x0 + x_max, CInt(y0 + y_range / 4))
                g.DrawLine(gridPen, x0, CInt(y0 + y_range / 2), x0 + x_max, CInt(y0 + y_range / 2))

                g.DrawLine(Pens.Black, x0, CInt(y0 - y_range / 2), x0, CInt(y0 + y_range / 2))
                'Vertical line
                For i = 1 To 10
                    ' Ten dotted verticals, 48 pixels apart, one per 1000 games.
                    g.DrawLine(gridPen, CInt(x0 + x_max / 10 * i), CInt(y0 - y_range / 2), CInt(x0 + x_max / 10 * i), CInt(y0 + y_range / 2))
                Next

                For i = 0 To 10
                    ' Labels 0 to 10000 under the axis, shifted 10 pixels left to centre them on
                    ' their lines.
                    g.DrawString(CStr(i * 1000), blackFont, Brushes.Black, x0 + x_max / 10 * i - 10, y0 + y_range / 2 + 2)
                Next
                g.DrawString("+8000", blackFont, Brushes.Black, x0 - 35, y0 - y_range / 2 - 8)
                g.DrawString("+4000", blackFont, Brushes.Black, x0 - 35, y0 - y_range / 4 - 8)
                g.DrawString("-4000", blackFont, Brushes.Black, x0 - 35, y0 + y_range / 4 - 8)
                g.DrawString("-8000", blackFont, Brushes.Black, x0 - 35, y0 + y_range / 2 - 8)
                g.DrawString("0", blackFont, Brushes.Black, x0 - 14, y0 - 8)

            End If

            ' Columns reached so far; for example, GameNo 2500 gives 2500 * 480 / 10000 = 120.
            tleft = CInt(AppState.GameNo * x_max / 10000)
            If tleft > x_max Then tleft = x_max

            last_plot = AppState.GameNo
            If last_plot > 10000 Then last_plot = 10000

            'find point y
            For iline = 1 To last_plot
                ' Game iline goes to column iline * 480 / 10000, and its medal value is scaled by
                ' 100 / 8000 pixels, so 4000 becomes 50. About 21 games share a column, and the
                ' last one mapped there wins.
                vline(CInt(iline * x_max / 10000)) = CInt(AppState.MedalHistory(iline) * (y_range / 2 / 8000))
            Next

            'over range
            For iline = 1 To tleft - 1
                ' Clamps to ±100 pixels so the trace stays inside the grid.
                If (vline(iline) > y_range / 2) Then vline(iline) = CInt(y_range / 2)
                If (vline(iline) < -y_range / 2) Then vline(iline) = CInt(-y_range / 2)
                ' Draws a two-pixel dot at the point, then joins it vertically to the previous
                ' column's value, which makes the trace continuous.
                g.DrawLine(Pens.Black, x0 + iline, y0 - vline(iline), x0 + iline, y0 - vline(iline) - 1)
                g.DrawLine(Pens.Black, x0 + iline, y0 - vline(iline), x0 + iline, y0 - vline(iline - 1))
            Next

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

' Target of the quiet-mode jump.
nextStep:
    End Sub

    ''' <summary>
    ''' Draws 40 rows, one per bonus, newest first. Each row has a coloured marker in column 0
    ''' followed by up to 13 boxes for the games before it, in hundreds.
    ''' </summary>
    Public Sub DrawStatusGrid()
        Try
            If (AppState.QuietMode = True) Then Exit Sub

            ' Skips the redraw while a run is past game 10000 and short of TargetGames.
            If AppState.GameNo > 10000 And AppState.GameNo < AppState.TargetGames Then
                Exit Sub
            End If

            Dim first_plot As Integer
            Dim ipulse As Integer
            Dim y_Bit() As Integer = New Integer(1000) {}

            Dim x0 As Integer
            Dim y0 As Integer

            Dim y_range As Integer
            Dim height As Integer
            Dim length_plot As Integer

            ' The grid starts at (20, 260) and is 145 pixels wide and 400 tall, so each of the 40
            ' rows is 10 pixels high.
            x0 = 20
            y0 = 260

            y_range = 145
            height = 400

            gridPen.DashStyle = Drawing2D.DashStyle.Dot

            ' A solid left edge, with dotted dividers 65 and 115 pixels in.
            g.DrawLine(Pens.Black, x0, y0, x0, y0 + height)
            g.DrawLine(gridPen, x0 + 65, y0, x0 + 65, y0 + height)
            g.DrawLine(gridPen, x0 + 115, y0, x0 + 115, y0 + height)

            gridPen.DashStyle = Drawing2D.DashStyle.Dot
            For ipulse = 0 To 39
                g.DrawLine(gridPen, x0, CInt(y0 + ipulse * height / 40), x0 + y_range, CInt(y0 + ipulse * height / 40))
                ' Row numbers 1 to 40, right-aligned by padding with a space and keeping the last
                ' two characters, so "5" becomes " 5".
                g.DrawString(Right(" " & (ipulse + 1).ToString, 2), blackFont, Brushes.Black, x0 - 15, CInt(y0 + ipulse * height / 40))
            Next
            ' ipulse is 40 after the loop, so this line closes the bottom edge at y0 + height.
            g.DrawLine(gridPen, x0, CInt(y0 + ipulse * height / 40), x0 + y_range, CInt(y0 + ipulse * height / 40))

            ' Last index to draw; an empty history gives -1, and the loop below then draws
            ' nothing.
            length_plot = AppState.BonusHistory.Count - 1
            ' Only the newest 40 bonuses fit the grid.
            If length_plot > 39 Then length_plot = 39

            For ipulse = 0 To length_plot
                first_plot = 0
                ' Index 0 goes in the top row; any value other than "BIG" or "REG" leaves the
                ' marker cell blank.
                Select Case AppState.BonusHistory.Item(ipulse)
                Case "BIG"
                    g.FillRectangle(Brushes.Red, New Rectangle(x0 + first_plot * 10 + 2, CInt(y0 + ipulse * height / 40) + 2, 8, 6))
                Case "REG"
                    g.FillRectangle(Brushes.Green, New Rectangle(x0 + first_plot * 10 + 2, CInt(y0 + ipulse * height / 40) + 2, 8, 6))
                End Select

                ' Draws interval + 1 boxes starting at column 1. For example, a count of 3 fills
                ' columns 1 to 4.
                For first_plot = 1 To AppState.BonusIntervals.Item(ipulse) + 1
                    ' Column c starts at x0 + c * 10 + 6, so column 13 ends at x0 + 144, just
                    ' inside the 145-pixel width.
                    g.FillRectangle(Brushes.Black, New Rectangle(x0 + first_plot * 10 + 6, CInt(y0 + ipulse * height / 40) + 2, 8, 6))
                Next

                ' Repaints the rest of the row up to column 13 in gray, covering boxes from an
                ' earlier draw because the grid is never cleared; an interval of 12 or more skips
                ' this loop.
                For first_plot = AppState.BonusIntervals.Item(ipulse) + 2 To 13
                    g.FillRectangle(bg, New Rectangle(x0 + first_plot * 10 + 6, CInt(y0 + ipulse * height / 40) + 2, 8, 6))
                Next
            Next

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Light gray brush used to blank the unused interval columns.
    ''' </summary>
    Private bg As New SolidBrush(Color.FromArgb(255, 192, 192, 192))

End Class
