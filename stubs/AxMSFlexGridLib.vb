' Stand-in for the MSFlexGrid ActiveX control (AxMSFlexGridLib.AxMSFlexGrid), which needs COM: a
' small painted grid with the members that the soil table uses. Row 0 is the header and column 0
' the row numbers; a click on another cell makes it the current one (Row, Col).
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.AxMSFlexGridLib

    Public Class AxMSFlexGrid
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private Const RowHeight As Integer = 20
        Private ReadOnly m_Text As New Collections.Generic.List(Of String())
        Private ReadOnly m_BackColor As New Collections.Generic.List(Of Color())
        Private m_Cols As Integer = 2
        Private m_Row As Integer = 1
        Private m_Col As Integer = 1
        Private ReadOnly m_ScrollBar As New VScrollBar

        Public Event DblClick As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            m_ScrollBar.Dock = DockStyle.Right
            AddHandler m_ScrollBar.ValueChanged, Sub() Invalidate()
            Controls.Add(m_ScrollBar)
            Rows = 2
        End Sub

        ''' <summary>The layout that the control's property pages would hold; kept, not read.</summary>
        Public Property OcxState As AxHost.State

        ''' <summary>The column headers, separated by "|"; it sets the number of columns too.</summary>
        Public WriteOnly Property FormatString As String
            Set(ByVal value As String)
                ' The whole value becomes header text, split only at "|", unlike the MSFlexGrid,
                ' where a leading "<", "^" or ">" in a column sets its alignment and a ";" ends
                ' the column headers and begins the row headers.
                Dim headers As String() = value.Split("|"c)
                m_Cols = headers.Length
                For r As Integer = 0 To m_Text.Count - 1
                    ReDim Preserve m_Text(r)(m_Cols - 1)
                    ReDim Preserve m_BackColor(r)(m_Cols - 1)
                Next
                m_Text(0) = headers
                Invalidate()
            End Set
        End Property

        ''' <summary>The number of rows, the header's included; rows are added or dropped at the bottom.</summary>
        Public Property Rows As Integer
            Get
                Return m_Text.Count
            End Get
            Set(ByVal value As Integer)
                Do While m_Text.Count < value
                    m_Text.Add(New String(m_Cols - 1) {})
                    m_BackColor.Add(New Color(m_Cols - 1) {})
                Loop
                Do While m_Text.Count > value
                    m_Text.RemoveAt(m_Text.Count - 1)
                    m_BackColor.RemoveAt(m_BackColor.Count - 1)
                Loop
                If m_Row > value - 1 Then m_Row = value - 1
                m_ScrollBar.Maximum = value
                Invalidate()
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return m_Row
            End Get
            Set(ByVal value As Integer)
                If value < 0 Or value >= Rows Then Throw New ArgumentOutOfRangeException("Row")
                m_Row = value
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return m_Col
            End Get
            Set(ByVal value As Integer)
                If value < 0 Or value >= m_Cols Then Throw New ArgumentOutOfRangeException("Col")
                m_Col = value
            End Set
        End Property

        ''' <summary>The current cell's text.</summary>
        Public Overrides Property Text As String
            Get
                Return If(m_Text(m_Row)(m_Col), "")
            End Get
            Set(ByVal value As String)
                m_Text(m_Row)(m_Col) = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The current cell's colour; Color.Empty paints the default.</summary>
        Public Property CellBackColor As Color
            Get
                Return m_BackColor(m_Row)(m_Col)
            End Get
            Set(ByVal value As Color)
                m_BackColor(m_Row)(m_Col) = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private ReadOnly Property ColWidth As Integer
            Get
                ' Every column gets the same width here, while the MSFlexGrid keeps a width for
                ' each column in its ColWidth property.
                Return (ClientSize.Width - m_ScrollBar.Width) \ m_Cols
            End Get
        End Property

        ' Row 0 stays at the top; the data rows below it scroll by the scroll bar's value in rows.
        Private Function RowTop(ByVal r As Integer) As Integer
            If r = 0 Then Return 0
            Return (r - m_ScrollBar.Value) * RowHeight
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.AppWorkspace)
            For r As Integer = 0 To Rows - 1
                If r = 0 Or (r > m_ScrollBar.Value And RowTop(r) < ClientSize.Height) Then
                    For c As Integer = 0 To m_Cols - 1
                        Dim cell As New Rectangle(c * ColWidth, RowTop(r), ColWidth, RowHeight)
                        Dim back As Color = m_BackColor(r)(c)
                        If back.IsEmpty Then back = If(r = 0 Or c = 0, SystemColors.Control, Color.White)
                        Using brush As New SolidBrush(back)
                            e.Graphics.FillRectangle(brush, cell)
                        End Using
                        e.Graphics.DrawRectangle(SystemPens.ControlDark, cell)
                        TextRenderer.DrawText(e.Graphics, m_Text(r)(c), Font, cell, Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
                        If r = m_Row And c = m_Col Then ControlPaint.DrawFocusRectangle(e.Graphics, Rectangle.Inflate(cell, -2, -2))
                    Next
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim r As Integer = If(e.Y < RowHeight, 0, e.Y \ RowHeight + m_ScrollBar.Value)
            Dim c As Integer = e.X \ ColWidth
            If r >= 1 And r < Rows And c >= 1 And c < m_Cols Then
                m_Row = r
                m_Col = c
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, e)
        End Sub
    End Class

End Namespace
