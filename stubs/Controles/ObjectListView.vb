' Stand-in for the ObjectListView library (BrightIdeasSoftware), which NuGet does not serve: a
' details ListView that shows the objects given to SetObjects by each column's AspectName, draws
' header styles, row colours, row borders and button cells, and shows EmptyListMsg when empty.
Imports System.ComponentModel

Namespace BrightIdeasSoftware

    Public Delegate Function AspectToStringConverterDelegate(value As Object) As String

    Public Class HeaderFormatStyle
        Public BackColor As Color = SystemColors.Control
        Public ForeColor As Color = SystemColors.ControlText
        Public Font As Font

        Public Sub SetBackColor(cor As Color)
            BackColor = cor
        End Sub

        Public Sub SetForeColor(cor As Color)
            ForeColor = cor
        End Sub

        Public Sub SetFont(fonte As Font)
            Font = fonte
        End Sub
    End Class

    Public Class OLVColumn
        Inherits ColumnHeader

        Public Enum ButtonSizingMode
            TextBounds
            CellBounds
        End Enum

        Public Property AspectName As String
        Public Property AspectToStringConverter As AspectToStringConverterDelegate
        Public Property AspectToStringFormat As String
        Public Property IsButton As Boolean
        ''' <summary>
        ''' ButtonSizing is never read in this stub: OnDrawSubItem always draws the button over the
        ''' whole cell, where the library can fit it to the text bounds.
        ''' </summary>
        Public Property ButtonSizing As ButtonSizingMode
        Public Property HeaderFormatStyle As HeaderFormatStyle
        Public Property HeaderTextAlign As HorizontalAlignment

        Public Function GetStringValue(linha As Object) As String
            If String.IsNullOrEmpty(AspectName) Then Return ""
            ' Only a public property named exactly AspectName is read, so a dotted path or a field
            ' name gets Nothing from GetProperty and throws here, while the library follows dotted
            ' paths and also reads fields and methods.
            Dim valor = linha.GetType().GetProperty(AspectName).GetValue(linha, Nothing)
            If AspectToStringConverter IsNot Nothing Then Return AspectToStringConverter(valor)
            If Not String.IsNullOrEmpty(AspectToStringFormat) Then Return String.Format(AspectToStringFormat, valor)
            Return Convert.ToString(valor)
        End Function
    End Class

    ''' <summary>
    ''' The empty-list message: a label laid over the list while it has no rows.
    ''' </summary>
    Public Class TextOverlay
        Inherits Label

        Public Property BorderColor As Color
        Public Property BorderWidth As Single
        ''' <summary>
        ''' Rotation is stored but never used when painting, whereas the library turns the overlay's
        ''' text by this angle.
        ''' </summary>
        Public Property Rotation As Integer

        Public Property TextColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property

        Public Sub New()
            AutoSize = True
            Padding = New Padding(10)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If BorderWidth > 0 Then
                Using caneta As New Pen(BorderColor, BorderWidth)
                    e.Graphics.DrawRectangle(caneta, 1, 1, Width - 2, Height - 2)
                End Using
            End If
        End Sub
    End Class

    Public Class RowBorderDecoration
        Public Property BorderPen As Pen
        Public Property FillBrush As Brush
        ''' <summary>
        ''' CornerRounding is ignored: OnDrawSubItem draws square rectangles, while the library
        ''' rounds the border's corners by this amount.
        ''' </summary>
        Public Property CornerRounding As Single
        Public Property BoundsPadding As Size
    End Class

    Public Class OLVListItem
        Inherits ListViewItem

        Public ReadOnly Property Decorations As New List(Of RowBorderDecoration)
    End Class

    Public Class FormatRowEventArgs
        Inherits EventArgs

        Public Property Item As OLVListItem
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs

        Public Property Item As OLVListItem
    End Class

    Public Class ObjectListView
        Inherits ListView
        Implements ISupportInitialize

        Private ReadOnly Overlay As New TextOverlay
        Private _rowHeight As Integer

        Public Event FormatRow As EventHandler(Of FormatRowEventArgs)
        Public Event ButtonClick As EventHandler(Of CellClickEventArgs)

        Public Property CellEditUseWholeCell As Boolean
        ''' <summary>
        ''' UseCellFormatEvents changes nothing here, since this stub has no FormatCell event, which
        ''' the library raises for each cell when this is true.
        ''' </summary>
        Public Property UseCellFormatEvents As Boolean

        Public Sub New()
            OwnerDraw = True
            FullRowSelect = True
            View = View.Details
            Overlay.Visible = False
            AddHandler Application.Idle, AddressOf MostrarOverlay
        End Sub

        Public Property EmptyListMsg As String
            Get
                Return Overlay.Text
            End Get
            Set(value As String)
                Overlay.Text = value
            End Set
        End Property

        Public ReadOnly Property EmptyListMsgOverlay As Object
            Get
                Return Overlay
            End Get
        End Property

        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(value As Integer)
                ' A list view's rows are as tall as its small images.
                _rowHeight = value
                SmallImageList = New ImageList With {.ImageSize = New Size(1, value)}
            End Set
        End Property

        Public Sub SetObjects(objetos As IEnumerable)
            BeginUpdate()
            Items.Clear()
            For Each objeto In objetos
                Dim linha As New OLVListItem
                For i = 0 To Columns.Count - 1
                    Dim texto = DirectCast(Columns(i), OLVColumn).GetStringValue(objeto)
                    If i = 0 Then linha.Text = texto Else linha.SubItems.Add(texto)
                Next
                Items.Add(linha)
                RaiseEvent FormatRow(Me, New FormatRowEventArgs With {.Item = linha})
            Next
            EndUpdate()
            MostrarOverlay(Me, EventArgs.Empty)
        End Sub

        ' The message lies on the list's parent, above the list, since the list's own rows cover
        ' its children.
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Parent?.Controls.Add(Overlay)
        End Sub

        Private Sub MostrarOverlay(sender As Object, e As EventArgs)
            Dim vazio = Items.Count = 0 AndAlso Visible
            If Overlay.Visible <> vazio Then Overlay.Visible = vazio
            If vazio Then
                Overlay.Location = New Point(Left + (Width - Overlay.Width) \ 2, Top + (Height - Overlay.Height) \ 2)
                Overlay.BringToFront()
            End If
        End Sub

        Protected Overrides Sub OnDrawColumnHeader(e As DrawListViewColumnHeaderEventArgs)
            Dim coluna = TryCast(e.Header, OLVColumn)
            Dim estilo = If(coluna?.HeaderFormatStyle, New HeaderFormatStyle)
            Using fundo As New SolidBrush(estilo.BackColor)
                e.Graphics.FillRectangle(fundo, e.Bounds)
            End Using
            TextRenderer.DrawText(e.Graphics, e.Header.Text, If(estilo.Font, Font), e.Bounds, estilo.ForeColor,
                                  Alinhamento(If(coluna Is Nothing, e.Header.TextAlign, coluna.HeaderTextAlign)))
        End Sub

        Protected Overrides Sub OnDrawSubItem(e As DrawListViewSubItemEventArgs)
            Dim coluna = DirectCast(Columns(e.ColumnIndex), OLVColumn)
            Using fundo As New SolidBrush(e.Item.BackColor)
                e.Graphics.FillRectangle(fundo, e.Bounds)
            End Using
            If coluna.IsButton Then
                ControlPaint.DrawButton(e.Graphics, e.Bounds, ButtonState.Normal)
            End If
            TextRenderer.DrawText(e.Graphics, e.SubItem.Text, Font, e.Bounds, e.Item.ForeColor, Alinhamento(coluna.TextAlign))
            ' The row's decorations are drawn over its last cell, once the whole row is painted.
            If e.ColumnIndex = Columns.Count - 1 Then
                Dim linha = TryCast(e.Item, OLVListItem)
                For Each decoracao In If(linha?.Decorations, New List(Of RowBorderDecoration))
                    Dim area = Rectangle.Inflate(e.Item.Bounds, decoracao.BoundsPadding.Width, decoracao.BoundsPadding.Height)
                    If decoracao.FillBrush IsNot Nothing Then e.Graphics.FillRectangle(decoracao.FillBrush, area)
                    If decoracao.BorderPen IsNot Nothing Then e.Graphics.DrawRectangle(decoracao.BorderPen, area)
                Next
            End If
        End Sub

        Private Shared Function Alinhamento(alinhar As HorizontalAlignment) As TextFormatFlags
            Select Case alinhar
                Case HorizontalAlignment.Center : Return TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                Case HorizontalAlignment.Right : Return TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                Case Else : Return TextFormatFlags.Left Or TextFormatFlags.VerticalCenter
            End Select
        End Function

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim linha = TryCast(GetItemAt(e.X, e.Y), OLVListItem)
            If linha Is Nothing Then Return
            ' The column under the pointer, from the left edge of the row.
            Dim x = e.X - linha.Bounds.Left
            For Each coluna As OLVColumn In Columns
                If x < coluna.Width Then
                    If coluna.IsButton Then RaiseEvent ButtonClick(Me, New CellClickEventArgs With {.Item = linha})
                    Return
                End If
                x -= coluna.Width
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            RemoveHandler Application.Idle, AddressOf MostrarOverlay
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
