''' <summary>
''' Draws a grid of MatrixWidth by MatrixHeight cells on a bitmap shown in a PictureBox and paints
''' single cells in gray levels from 0 black to 255 white. SetMetrixSize and SetMargin only store
''' values. InitData sizes the bitmap to the PictureBox, installs it as the image, creates the
''' shared Graphics gr, and derives DrawRect and the cell size, so every drawing method needs
''' InitData first, and again after any resize or setting change. For example, a 520 by 270 box with
''' 10-pixel margins and 50 by 25 cells gives 10 by 10 pixel cells. Drawing changes only the bitmap
''' until Refresh repaints the box.
''' </summary>
Public Class ClassPictureBoxMatrix
    Public PicObj As PictureBox
    Public MatrixWidth, MatrixHeight As Integer
    Public BlockWidth, BlockHeight As Single
    Public PicObjWidth, PicObjHeight As Integer
    Dim MarginLeft, MarginRight, MarginTop, MarginBottom As Integer
    Public DrawRect As New Rectangle

    Public bmp As Bitmap = Nothing
    Public gr As Graphics = Nothing
    Public ft As Font = New Font("Times New Roman", 8, FontStyle.Regular, GraphicsUnit.Point)

    Public sbrs As SolidBrush = New SolidBrush(Color.Gray)

    Dim pf1 As New PointF
    Dim pf2 As New PointF
    Dim sf As New SizeF
    Dim rectf As New RectangleF

    Private Title As String
    Sub New(ByRef pic As PictureBox)
        Me.PicObj = pic
        '设置默认值
        MatrixWidth = 50
        MatrixHeight = 25
        MarginLeft = 10
        MarginBottom = 10
        MarginRight = 10
        MarginTop = 10
    End Sub

    ''' <summary>
    ''' 初始化数据结构
    ''' </summary>
    ''' <remarks></remarks>
    Sub InitData()
        If bmp Is Nothing = False Then
            bmp.Dispose()
            gr.Dispose()
        End If
        PicObjWidth = PicObj.Width
        PicObjHeight = PicObj.Height

        bmp = New Bitmap(PicObjWidth, PicObjHeight)
        gr = Graphics.FromImage(bmp)

        PicObj.Image = bmp

        DrawRect.X = MarginLeft
        DrawRect.Y = MarginTop
        DrawRect.Width = PicObjWidth - MarginLeft - MarginRight
        DrawRect.Height = PicObjHeight - MarginTop - MarginBottom

        BlockWidth = DrawRect.Width / MatrixWidth
        BlockHeight = DrawRect.Height / MatrixHeight
    End Sub

    Sub SetMetrixSize(ByVal w As Integer, ByVal h As Integer)
        MatrixWidth = w
        MatrixHeight = h
    End Sub

    Sub SetMargin(ByVal t As Integer, ByVal r As Integer, ByVal b As Integer, ByVal l As Integer)
        MarginLeft = l
        MarginRight = r
        MarginTop = t
        MarginBottom = b
    End Sub
    ''' <summary>
    ''' 设置标题
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <remarks></remarks>
    Sub SetTitle(ByVal s As String, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
        Title = s
        gr.DrawString(Title, ft, Brushes.Gray, x, y)
    End Sub
    ''' <summary>
    ''' 画矩阵
    ''' </summary>
    ''' <remarks></remarks>
    Sub DrawGrid()
        gr.DrawRectangle(Pens.Gainsboro, DrawRect)
        '垂直方向，上下
        For i As Integer = 1 To MatrixHeight - 1
            gr.DrawLine(Pens.Gainsboro, DrawRect.X, DrawRect.Y + BlockHeight * i, DrawRect.Width + DrawRect.X, BlockHeight * i + DrawRect.Y)
            If (i + 1) Mod 5 = 0 Then
                gr.FillRectangle(Brushes.Gray, DrawRect.X - 3, BlockHeight * i + DrawRect.Y, 3, BlockHeight)
            End If
        Next
        '水平方向，左右
        For i As Integer = 1 To MatrixWidth - 1
            gr.DrawLine(Pens.Gainsboro, BlockWidth * i + DrawRect.X, DrawRect.Y, BlockWidth * i + DrawRect.X, DrawRect.Y + DrawRect.Height)
            If (i + 1) Mod 5 = 0 Then
                gr.FillRectangle(Brushes.Gray, BlockWidth * i + DrawRect.X, DrawRect.Y - 3, BlockWidth, 3)
            End If
        Next
    End Sub
    ''' <summary>
    ''' 画矩阵中一个单元
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <remarks></remarks>
    Sub SetMatrixBlock(ByVal x As Integer, ByVal y As Integer, Optional ByVal color As Byte = &H0)
        sbrs.Color = Drawing.Color.FromArgb(color, color, color) '也可以通过Alpha通道，来降低灰度
        gr.FillRectangle(sbrs, BlockWidth * x + MarginLeft, BlockHeight * y + MarginTop, BlockWidth, BlockHeight)
    End Sub
    ''' <summary>
    ''' 在Drawrect的上面和左面,画一个提示
    ''' </summary>
    ''' <remarks></remarks>
    Sub DrawHelpInfo()
        '在Drawrect上面画提示
        gr.DrawLine(Pens.Gray, DrawRect.X + 10, DrawRect.Y, DrawRect.X + DrawRect.Width - 10, DrawRect.Y)
        gr.DrawLine(Pens.Gray, DrawRect.X + DrawRect.Width - 10, DrawRect.Y, DrawRect.X + DrawRect.Width - 20, DrawRect.Y - 5)
        gr.DrawLine(Pens.Gray, DrawRect.X + DrawRect.Width - 10, DrawRect.Y, DrawRect.X + DrawRect.Width - 20, DrawRect.Y + 5)
        gr.DrawString("０", ft, Brushes.Gray, DrawRect.X + 10, DrawRect.Y + 2)
        gr.DrawString("Ｗｉｄｔｈ－１", ft, Brushes.Gray, DrawRect.X + DrawRect.Width - 110, DrawRect.Y + 2)

        '在Drawrect左面画提示
        gr.DrawLine(Pens.Gray, DrawRect.X, DrawRect.Y + 10, DrawRect.X, DrawRect.Y + DrawRect.Height - 10)
        gr.DrawLine(Pens.Gray, DrawRect.X, DrawRect.Y + DrawRect.Height - 10, DrawRect.X - 5, DrawRect.Y + DrawRect.Height - 20)
        gr.DrawLine(Pens.Gray, DrawRect.X, DrawRect.Y + DrawRect.Height - 10, DrawRect.X + 5, DrawRect.Y + DrawRect.Height - 20)
        gr.DrawString("０", ft, Brushes.Gray, DrawRect.X + 2, DrawRect.Y + 10)
        gr.DrawString("ｈｅｉｇｈｔ－１", ft, Brushes.Gray, DrawRect.X, DrawRect.Y + DrawRect.Height - 40)

        '中间画帮助信息
        '显示灰度图串口信息
        gr.DrawString("具体发送说明见帮助信息", ft, Brushes.Gray, DrawRect.X + 50, DrawRect.Y + 50)
    End Sub
    ''' <summary>
    ''' 清除DrawRect的所有内容
    ''' </summary>
    ''' <remarks></remarks>
    Sub ClearDrawRect()
        gr.FillRectangle(Brushes.White, DrawRect)
    End Sub
    ''' <summary>
    ''' 刷新矩阵画面
    ''' </summary>
    ''' <remarks></remarks>
    Sub Refresh()
        PicObj.Refresh()
    End Sub
    ''' <summary>
    ''' 清除所有
    ''' </summary>
    ''' <remarks></remarks>
    Sub ClearAll()
        gr.Clear(Color.White)
    End Sub
End Class
