' Draws a button clipped to an ellipse. SetControlRegion sets the control's region to the ellipse
' that fits its bounds, and it runs from Refresh and on size change. The paint handler clears the
' background and calls DrawEllipses to draw centred text and a two-colour elliptical outline.
' Mouse down and up set pIsDown, which shifts the text and swaps the outline colours on the next
' paint.
Imports System.Drawing.Drawing2D
Public Class CEllipseButton

    ''' <summary>
    ''' Guards against re-entering the paint handler while a paint is already in progress.
    ''' </summary>
    Private pLockPaint As Boolean = False
    Private pIsDown As Boolean
    Const GWL_STYLE As Integer = (-16)
    Const GWL_EXSTYLE As Integer = (-20)

    Declare Auto Function SetWindowRgn Lib "User32" (ByVal hWnd As IntPtr, ByVal hRgn As IntPtr, ByVal bRedraw As Integer) As Integer

    Declare Auto Function GetWindowLong Lib "User32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Refresh only rebuilds the elliptical region and does not call the base Refresh.
    ''' </summary>
    Overrides Sub Refresh()
        Call SetControlRegion(Me)
    End Sub

    Private Sub odButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If pLockPaint Then
            Exit Sub
        Else
            pLockPaint = True
        End If
        Me.SuspendLayout()

        'Me.SuspendLayout button to get repainted FASTER
        e.Graphics.Clear(CType(sender, System.Windows.Forms.Button).BackColor)

        ' Draws over the full control size, and the elliptical region clips anything outside the
        ' ellipse.
        DrawEllipses(e.Graphics, New Rectangle(New Point(0, 0), Me.Size), System.Drawing.Color.FromArgb(188, 188, 196), System.Drawing.Color.FromArgb(188, 188, 196))

        Me.ResumeLayout()
        pLockPaint = False
    End Sub

    Private Sub SetControlRegion(ByVal Control As System.Windows.Forms.Control)
        Dim rect As New System.Drawing.Rectangle(0, 0, Control.Width, Control.Height)
        Dim ellipsePath As New System.Drawing.Drawing2D.GraphicsPath
        ellipsePath.AddEllipse(rect)
        Dim ctrlRegion As New System.Drawing.Region(ellipsePath)
        ' The path is no longer needed once the region exists; the old region is disposed only
        ' after the new one is assigned, so the control never holds a disposed region.
        ellipsePath.Dispose()
        Dim oldRegion As System.Drawing.Region = Control.Region
        Control.Region = ctrlRegion
        If Not oldRegion Is Nothing Then oldRegion.Dispose()
    End Sub

    Private Sub DrawEllipses(ByVal g As Graphics, ByVal aRectangle As Rectangle, ByVal aColor1 As Color, ByVal aColor2 As Color)
        Dim thickness As Single
        Dim drawAbleRectangle As Rectangle
        Dim MoveArc As Integer

        'This procedure just draws the ellipse we also check if the 
        'button has the focus in which case we give him a little highlight

        Dim bHasFocus As Boolean = (Me.Handle.Equals(GetFocus))

        Dim aText As New StringFormat
        aText.Alignment = StringAlignment.Center
        aText.LineAlignment = StringAlignment.Center
        Dim rectf As New RectangleF(0, 0, aRectangle.Width, aRectangle.Height)

        ' The pressed state shifts the text 2 pixels right and down.
        If pIsDown Then
            rectf.Offset(2.0F, 2.0F)
        End If

        If Enabled Then

            Using aBrush As New SolidBrush(ForeColor)
                g.DrawString(Me.Text, Me.Font, aBrush, rectf, aText)
            End Using
        Else
            ' Disabled text is drawn in white one pixel down and right, then in gray on top, which
            ' gives an etched look.
            rectf.Offset(1.0F, 1.0F)
            g.DrawString(Me.Text, Me.Font, System.Drawing.Brushes.White, rectf, aText)
            rectf.Offset(-1.0F, -1.0F)
            g.DrawString(Me.Text, Me.Font, System.Drawing.Brushes.Gray, rectf, aText)

        End If

        ' With focus, a 6-pixel cyan frame is drawn, and the ellipse shrinks by 3 pixels per side
        ' with a 2-pixel pen; otherwise it is inset 1 pixel with a 3-pixel pen.
        If bHasFocus Then
            Using aPen As New System.Drawing.Pen(System.Drawing.Color.Cyan, 6)
                g.DrawRectangle(aPen, aRectangle)
            End Using
            drawAbleRectangle = Rectangle.Inflate(aRectangle, -3, -3)
            thickness = 2.0
        Else
            drawAbleRectangle = Rectangle.Inflate(aRectangle, -1, -1)
            thickness = 3.0

        End If

        ' This is the start angle where the two half arcs meet, taken from the squared sides: for
        ' 100x50, Atan2(2500, 10000) is about 14 degrees, so MoveArc is 166; a square gives 135.
        MoveArc = 180 - CType(System.Math.Atan2(aRectangle.Height ^ 2, aRectangle.Width ^ 2) * 180 / Math.PI, Integer)

        If pIsDown Then 'Swap the colors
            Dim aColor As Color = aColor1
            aColor1 = aColor2
            aColor2 = aColor
        End If

        ' Two 180-degree arcs, the second starting where the first ends, so each colour covers one
        ' half of the outline.
        Using aPen1 As New Pen(aColor1, thickness), aPen2 As New Pen(aColor2, thickness)
            g.DrawArc(aPen1, drawAbleRectangle.Left, drawAbleRectangle.Top, _
          drawAbleRectangle.Width, drawAbleRectangle.Height, MoveArc, 180)
            g.DrawArc(aPen2, drawAbleRectangle.Left, drawAbleRectangle.Top, _
          drawAbleRectangle.Width, drawAbleRectangle.Height, MoveArc + 180, 180)
        End Using

    End Sub

    ''' <summary>
    ''' Keeps the elliptical region matched to the new dimensions.
    ''' </summary>
    Private Sub odButton_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetControlRegion(Me)
    End Sub

    Private Sub odButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        pIsDown = True
    End Sub

    Private Sub odButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        pIsDown = False
    End Sub

End Class
