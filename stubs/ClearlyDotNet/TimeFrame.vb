' Stand-in for the third-party ClearlyDotNet TimeFrame control, which no registry here serves, so
' the Logon Wizard (diagLogonSelHours) runs under Mono here.

''' <summary>
''' A grid for choosing hours of the week: seven rows (Sunday first) of NumTimeIntervals cells, with
''' the day names at the left and the hours along the top. A press on a cell marks it, or unmarks it
''' if it was marked; dragging with the button down does the same to every cell passed over.
''' </summary>
Public Class TimeFrame
    Inherits Control

    Private Shared ReadOnly dayNames() As String = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
    Private Const labelWidth As Integer = 34
    Private Const headerHeight As Integer = 18

    ''' <summary>
    ''' The marks, indexed (day 0..6 Sunday first, interval 0..NumTimeIntervals-1).
    ''' </summary>
    Private marked(,) As Boolean
    Private lNumTimeIntervals As Integer = 24
    Private lGridBack As Color = Color.White
    Private lHotTrack As Color = Color.Yellow
    Private lSelected As Color = SystemColors.Highlight

    ' The cell under the mouse (-1 when none), the mark a drag applies, and the last mouse point of
    ' the drag.
    Private hotDay As Integer = -1
    Private hotInterval As Integer = -1
    Private dragging As Boolean = False
    Private dragValue As Boolean
    Private lastPoint As Point

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                 ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        ReDim marked(6, lNumTimeIntervals - 1)
    End Sub

    ''' <summary>
    ''' Number of cells a day is split into; setting it clears the marks.
    ''' </summary>
    Public Property NumTimeIntervals() As Integer
        Get
            Return lNumTimeIntervals
        End Get
        Set(ByVal value As Integer)
            lNumTimeIntervals = value
            ReDim marked(6, lNumTimeIntervals - 1)
            Invalidate()
        End Set
    End Property

    ''' <summary>Colour of an unmarked cell.</summary>
    Public Property GridBack() As Color
        Get
            Return lGridBack
        End Get
        Set(ByVal value As Color)
            lGridBack = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Colour of the cell under the mouse.</summary>
    Public Property HotTrack() As Color
        Get
            Return lHotTrack
        End Get
        Set(ByVal value As Color)
            lHotTrack = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Colour of a marked cell.</summary>
    Public Property Selected() As Color
        Get
            Return lSelected
        End Get
        Set(ByVal value As Color)
            lSelected = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The marked time, one entry per day (Sunday first, seven in all). Each entry holds that day's
    ''' frames (none for a day without marks); a frame is {start, end}, adjacent marked cells merged
    ''' into one frame. A frame running to the end of the day ends at one day.
    ''' </summary>
    Public ReadOnly Property TimeFrames() As TimeSpan()()()
        Get
            Dim result As TimeSpan()()() = New TimeSpan(6)()() {}
            For d As Integer = 0 To 6
                Dim frames As New List(Of TimeSpan())
                Dim i As Integer = 0
                While i < lNumTimeIntervals
                    If marked(d, i) Then
                        Dim j As Integer = i
                        While j + 1 < lNumTimeIntervals AndAlso marked(d, j + 1)
                            j += 1
                        End While
                        frames.Add(New TimeSpan() {intervalStart(i), intervalStart(j + 1)})
                        i = j + 1
                    Else
                        i += 1
                    End If
                End While
                result(d) = frames.ToArray()
            Next
            Return result
        End Get
    End Property

    ''' <summary>Time of day at which interval i starts (interval NumTimeIntervals gives one day).</summary>
    Private Function intervalStart(ByVal i As Integer) As TimeSpan
        Return New TimeSpan(CLng(i) * TimeSpan.TicksPerDay \ lNumTimeIntervals)
    End Function

    Private Function cellWidth() As Single
        Return CSng(ClientSize.Width - labelWidth - 1) / lNumTimeIntervals
    End Function

    Private Function cellHeight() As Single
        Return CSng(ClientSize.Height - headerHeight - 1) / 7
    End Function

    Private Function cellRect(ByVal day As Integer, ByVal interval As Integer) As RectangleF
        Return New RectangleF(labelWidth + interval * cellWidth(), headerHeight + day * cellHeight(), _
                              cellWidth(), cellHeight())
    End Function

    ''' <summary>
    ''' Finds the cell at point p; returns False when p is outside the grid.
    ''' </summary>
    Private Function cellAt(ByVal p As Point, ByRef day As Integer, ByRef interval As Integer) As Boolean
        If p.X < labelWidth OrElse p.Y < headerHeight Then Return False
        interval = CInt(Math.Floor((p.X - labelWidth) / cellWidth()))
        day = CInt(Math.Floor((p.Y - headerHeight) / cellHeight()))
        Return interval >= 0 AndAlso interval < lNumTimeIntervals AndAlso day >= 0 AndAlso day <= 6
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(BackColor)
        Dim cw As Single = cellWidth()
        Dim ch As Single = cellHeight()
        Dim center As New StringFormat()
        center.Alignment = StringAlignment.Center
        center.LineAlignment = StringAlignment.Center
        Using textBrush As New SolidBrush(ForeColor), backBrush As New SolidBrush(lGridBack), _
              markBrush As New SolidBrush(lSelected), hotBrush As New SolidBrush(lHotTrack), _
              linePen As New Pen(SystemColors.ControlDark)
            ' Hour labels: whole hours only, and only as often as they fit.
            Dim step_ As Integer = Math.Max(1, CInt(Math.Ceiling((g.MeasureString("00", Font).Width + 4) / cw)))
            For i As Integer = 0 To lNumTimeIntervals - 1
                Dim t As TimeSpan = intervalStart(i)
                If t.Minutes = 0 AndAlso t.Seconds = 0 AndAlso i Mod step_ = 0 Then
                    g.DrawString(t.Hours.ToString(), Font, textBrush, _
                                 New RectangleF(labelWidth + i * cw, 0, cw, headerHeight), center)
                End If
            Next
            For d As Integer = 0 To 6
                g.DrawString(dayNames(d), Font, textBrush, _
                             New RectangleF(0, headerHeight + d * ch, labelWidth, ch), center)
                For i As Integer = 0 To lNumTimeIntervals - 1
                    Dim b As Brush = backBrush
                    If d = hotDay AndAlso i = hotInterval Then
                        b = hotBrush
                    ElseIf marked(d, i) Then
                        b = markBrush
                    End If
                    Dim r As RectangleF = cellRect(d, i)
                    g.FillRectangle(b, r)
                    g.DrawRectangle(linePen, r.X, r.Y, r.Width, r.Height)
                Next
            Next
        End Using
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        Dim d, i As Integer
        If cellAt(e.Location, d, i) Then
            dragValue = Not marked(d, i)
            marked(d, i) = dragValue
            dragging = True
            lastPoint = e.Location
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim d, i As Integer
        If Not cellAt(e.Location, d, i) Then
            d = -1
            i = -1
        End If
        If dragging Then
            ' Walk from the last point to this one, so a fast move marks every cell it passes.
            Dim steps As Integer = Math.Max(Math.Abs(e.X - lastPoint.X), Math.Abs(e.Y - lastPoint.Y)) \ 2 + 1
            For s As Integer = 1 To steps
                Dim p As New Point(lastPoint.X + (e.X - lastPoint.X) * s \ steps, _
                                   lastPoint.Y + (e.Y - lastPoint.Y) * s \ steps)
                Dim pd, pi As Integer
                If cellAt(p, pd, pi) Then marked(pd, pi) = dragValue
            Next
            lastPoint = e.Location
            Invalidate()
        End If
        If d <> hotDay OrElse i <> hotInterval Then
            hotDay = d
            hotInterval = i
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Left Then dragging = False
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        hotDay = -1
        hotInterval = -1
        Invalidate()
    End Sub

End Class
