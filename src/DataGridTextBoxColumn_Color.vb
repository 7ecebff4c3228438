''' <summary>
''' Paints a DataGrid text column whose text color is named by each row's own "Color" field, over a
''' dark gray background. Before drawing, each cell raises CurrentTextWithColor with that name and
''' the column's Backcolor and Forecolor, which fall back to the table style's colors until set.
''' </summary>
Public Class DataGridTextBoxColumn_Color
    Inherits DataGridTextBoxColumn
    Private _ForeColor As Color
    Private _BackColor As Color
    Private _Tag As String
    Private _Tag1 As Int16
    Private _Tag2 As String
    Public Event CurrentText(ByRef Text As String)
    Public Event CurrentTextWithColor(ByRef Color As String, ByRef BackColor As Color, ByRef ForeColor As Color)
    Public Property Forecolor() As Color
        Get
            ' An empty color is replaced by the table style's color on first read and kept, so
            ' later table style changes no longer reach this column.
            If (_ForeColor.IsEmpty) Then _ForeColor = Me.DataGridTableStyle.ForeColor
            Return _ForeColor
        End Get
        Set(ByVal Value As Color)
            _ForeColor = Value
        End Set
    End Property
    Public Property Backcolor() As Color
        Get
            If (_BackColor.IsEmpty) Then _BackColor = Me.DataGridTableStyle.BackColor
            Return _BackColor
        End Get
        Set(ByVal Value As Color)
            _BackColor = Value
        End Set
    End Property
    Public Property Tag() As String
        Get
            If (_Tag = "") Then _Tag = ""
            Return _Tag
        End Get
        Set(ByVal Value As String)
            _Tag = Value
        End Set
    End Property
    Public Property Tag1() As Int16
        Get
            Return _Tag1
        End Get
        Set(ByVal Value As Int16)
            _Tag1 = Value
        End Set
    End Property
    Public Property Tag2() As String
        Get
            If (_Tag2 = "") Then _Tag2 = ""
            Return _Tag2
        End Get
        Set(ByVal Value As String)
            _Tag2 = Value
        End Set
    End Property

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal Backbrush As System.Drawing.Brush, ByVal Forebrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
        ' IIf evaluates both branches, so the cell value is fetched twice; DBNull is drawn as
        ' empty text.
        Dim str As String = CType(IIf(IsDBNull(Me.GetColumnValueAtRow(source, rowNum)), "", Me.GetColumnValueAtRow(source, rowNum)), String)
        RaiseEvent CurrentTextWithColor(source.List(rowNum)("Color"), Me.Backcolor, Me.Forecolor)
        ' The brushes passed in are replaced, not used; only these new brushes are disposed after
        ' drawing, and the caller's are left alone.
        Forebrush = New SolidBrush(Color.FromName(source.List(rowNum)("Color")))
        Backbrush = New SolidBrush(Color.DarkGray)
        PaintText(g, bounds, str, Backbrush, Forebrush, alignToRight)
        Forebrush.Dispose()
        Backbrush.Dispose()
    End Sub
End Class
