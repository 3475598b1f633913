' Converts millimetre lengths to device pixels and builds GraphicsPath outlines for drawing: an
' inset rectangle sized for a border pen, then bevelled, rounded and capsule-shaped rectangles,
' each whole or as an upper or lower part. The bevel and round builders that take no cnSize work
' out a corner size from the rectangle and pass it to the overload that takes one. Right sides sit
' at x = drawRect.Width and several bottoms at y = drawRect.Height, so outlines match the
' rectangle's edges when X and Y are 0. Each call returns a new GraphicsPath that the caller owns
' and should dispose. Part variants stay open unless isClose is True.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace Utility

    ''' <summary>
    '''   グラフィック関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedGraphics

#Region "  パブリックメソッド"

        ''' <summary>
        ''' 指定されたミリ指定の実座標を取得します。
        ''' </summary>
        ''' <param name="g">対象グラフィック</param>
        ''' <param name="mm">実座標に変換するmm幅</param>
        ''' <returns>実座標</returns>
        Public Shared Function MillimetersParPixelX(g As Graphics,
                                                    mm As Decimal) As Integer

            ' Pixels per millimetre is DpiX divided by 25.4 mm per inch. That Double becomes a
            ' Decimal through its text, is scaled by mm, and is rounded away from zero to a whole
            ' pixel by SharedNumeric.RoundUp with 0 digits. At 96 dpi, 10 mm gives 3.7795... × 10
            ' = 37.795..., which becomes 38, and -10 mm becomes -38.
            Dim cnv As Decimal = SharedNumeric.RoundUp(Decimal.Parse((g.DpiX / 25.4).ToString) * mm, 0)

            ' The rounded Decimal is converted through its text, so a pixel count beyond Integer
            ' range makes Integer.Parse throw OverflowException.
            Return Integer.Parse(cnv.ToString)

        End Function

        ''' <summary>
        ''' 指定されたミリ指定の実座標を取得します。
        ''' </summary>
        ''' <param name="g">対象グラフィック</param>
        ''' <param name="mm">実座標に変換するmm幅</param>
        ''' <returns>実座標</returns>
        Public Shared Function MillimetersParPixelY(g As Graphics,
                                                    mm As Decimal) As Integer

            ' Same conversion as MillimetersParPixelX but with DpiY, because a device's vertical
            ' resolution can differ from its horizontal one.
            Dim cnv As Decimal = SharedNumeric.RoundUp(Decimal.Parse((g.DpiY / 25.4).ToString) * mm, 0)

            Return Integer.Parse(cnv.ToString)

        End Function

        ''' <summary>
        ''' 指定のサイズに応じた描画矩形を生成します。
        ''' </summary>
        ''' <param name="width">静的*原点</param>
        ''' <param name="height">静的*原点</param>
        ''' <param name="borderSize">静的*原点</param>
        ''' <returns>生成された描画矩形が返却されます。</returns>
        Public Shared Function CreateRectangleF(width As Single,
                                                height As Single,
                                                borderSize As Single) As RectangleF

            ' The rectangle starts at the origin with the full width and height, and the branches
            ' below pull it in according to the pen width.
            Dim rectTmp As New RectangleF(0, 0, width, height)
            ' A border of 0 to 1 keeps X and Y at 0 and takes 1 off each size. GDI+ strokes a
            ' rectangle's right and bottom lines at X + Width and Y + Height, which at full size
            ' would land one pixel past the last column and row. Example: 100 × 50 with border 1
            ' gives (0, 0, 99, 49).
            If borderSize >= 0 AndAlso borderSize <= 1 Then
                rectTmp.Width -= 1
                rectTmp.Height -= 1
            ElseIf borderSize - 1 >= 0 Then
                ' Half of the width beyond one pixel offsets the origin, and that half plus 1 is
                ' taken off each size. Example: 100 × 50 with border 5 gives a half of 2, so (2,
                ' 2, 97, 47).
                Dim borderHalfF As Single = (borderSize - 1) / 2
                rectTmp.X = borderHalfF
                rectTmp.Y = borderHalfF
                rectTmp.Width -= (borderHalfF + 1)
                rectTmp.Height -= (borderHalfF + 1)
            End If

            ' A negative borderSize matches neither branch, so the full (0, 0, width, height)
            ' rectangle is returned.
            Return rectTmp

        End Function


        ''' <summary>
        ''' 面取り四角形の描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathBevelRect(drawRect As RectangleF) As GraphicsPath

            Dim bevelSize As Single = 0
            ' The bevel size comes from the shorter side. It is rounded to a Long (CType rounds to
            ' nearest, halves to even), integer-divided by 5, increased by 1 and halved. Example:
            ' 100 × 40 gives 40 \ 5 = 8, then (8 + 1) × 0.5 = 4.5. Equal sides take the Width
            ' branch, which yields the same value.
            If drawRect.Height < drawRect.Width Then
                bevelSize = (CType(drawRect.Height, Long) \ 5 + 1) * 0.5
            Else
                bevelSize = (CType(drawRect.Width, Long) \ 5 + 1) * 0.5
            End If

            Return CreatePathBevelRect(drawRect, bevelSize)

        End Function

        ''' <summary>
        ''' 面取り四角形の描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathBevelRect(drawRect As RectangleF,
                                                   cnSize As Single) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            Dim tmp0 As New PointF(drawRect.X, drawRect.Y + cnSize)
            ' The outline starts on the left edge, cnSize below the top, and runs clockwise
            ' through eight segments: top-left diagonal, top, top-right diagonal, right side,
            ' bottom-right diagonal, bottom, bottom-left diagonal and left side. Each step copies
            ' the previous end point into tmp0, so the segments join end to end.
            Dim tmp1 As New PointF(tmp0.X + cnSize, drawRect.Y)
            ' For (0, 0, 99, 49) with cnSize 4.5 the points run (0, 4.5), (4.5, 0), (94.5, 0),
            ' (99, 4.5), (99, 44.5), (94.5, 49), (4.5, 49), (0, 44.5) and back to (0, 4.5).
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Only X moves, so this is the top edge at y = drawRect.Y, ending cnSize short of the
            ' right side at x = drawRect.Width.
            tmp1.X = drawRect.Width - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Top-right diagonal, down to cnSize below the top on the right side.
            tmp1.X = drawRect.Width
            tmp1.Y = drawRect.Y + cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' X stays at drawRect.Width, so this is the right side, stopping cnSize above the
            ' bottom line at y = drawRect.Height.
            tmp1.Y = drawRect.Height - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Bottom-right diagonal, ending on the bottom line cnSize left of the right side.
            tmp1.X = drawRect.Width - cnSize
            tmp1.Y = drawRect.Height
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Y stays on the bottom line, so this is the bottom edge, stopping cnSize right of
            ' drawRect.X.
            tmp1.X = drawRect.X + cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.X
            tmp1.Y = drawRect.Height - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' The left side climbs back to (X, Y + cnSize), the point where the path began.
            tmp1.X = drawRect.X
            tmp1.Y = drawRect.Y + cnSize
            retPath.AddLine(tmp0, tmp1)

            ' The last segment already ends at the first point, so CloseFigure adds no visible
            ' edge. It marks the figure as closed, so that corner is stroked with a join rather
            ' than line caps.
            retPath.CloseFigure()

            Return retPath

        End Function

        ''' <summary>
        ''' 面取り四角形の上部のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathBevelRectForTop(drawRect As RectangleF,
                                                         isClose As Boolean) As GraphicsPath

            Dim bevelSize As Single = 0
            ' Same corner formula as CreatePathBevelRect(drawRect), so a top part gets the same
            ' bevel as a whole rectangle of that size.
            If drawRect.Height < drawRect.Width Then
                bevelSize = (CType(drawRect.Height, Long) \ 5 + 1) * 0.5
            Else
                bevelSize = (CType(drawRect.Width, Long) \ 5 + 1) * 0.5
            End If

            Return CreatePathBevelRectForTop(drawRect, isClose, bevelSize)

        End Function

        ''' <summary>
        ''' 面取り四角形の上部のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathBevelRectForTop(drawRect As RectangleF,
                                                         isClose As Boolean,
                                                         cnSize As Single) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            Dim tmp0 As New PointF(drawRect.X, drawRect.Height)
            ' Starts at the bottom-left point (X, drawRect.Height) and climbs the left side. The
            ' path then crosses the top with both bevels and goes down the right side to y =
            ' drawRect.Height, leaving the bottom open.
            Dim tmp1 As New PointF(drawRect.X, drawRect.Y + cnSize)
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = tmp0.X + cnSize
            tmp1.Y = drawRect.Y
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Top edge between the two bevels, ending cnSize short of x = drawRect.Width.
            tmp1.X = drawRect.Width - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.Width
            tmp1.Y = drawRect.Y + cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' X stays at drawRect.Width, so this runs straight down the right side to the bottom
            ' line.
            tmp1.Y = drawRect.Height
            retPath.AddLine(tmp0, tmp1)

            ' With isClose True, CloseFigure adds a straight bottom edge from the right side back
            ' to the start. Otherwise no bottom edge is part of the path.
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 面取り四角形の下部のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathBevelRectForBottom(drawRect As RectangleF,
                                                            isClose As Boolean) As GraphicsPath

            Dim bevelSize As Single = 0
            ' Same corner formula as the whole bevelled rectangle, so upper and lower parts of one
            ' size get matching bevels.
            If drawRect.Height < drawRect.Width Then
                bevelSize = (CType(drawRect.Height, Long) \ 5 + 1) * 0.5
            Else
                bevelSize = (CType(drawRect.Width, Long) \ 5 + 1) * 0.5
            End If

            Return CreatePathBevelRectForBottom(drawRect, isClose, bevelSize)

        End Function

        ''' <summary>
        ''' 面取り四角形の下部のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathBevelRectForBottom(drawRect As RectangleF,
                                                            isClose As Boolean,
                                                            cnSize As Single) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            Dim tmp0 As New PointF
            Dim tmp1 As New PointF
            ' Starts at the top-right point (drawRect.Width, Y) and runs down the right side. This
            ' variant places its bottom at Y + Height.
            tmp0.X = drawRect.Width
            tmp0.Y = drawRect.Y
            tmp1.X = tmp0.X
            ' The right side stops cnSize above the bottom at Y + Height.
            tmp1.Y = tmp0.Y + drawRect.Height - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Offsets from the current point form the bottom-right bevel: cnSize to the left and
            ' cnSize down.
            tmp1.X = tmp0.X - cnSize
            tmp1.Y = tmp0.Y + cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Y stays at Y + Height, so this is the bottom edge, stopping cnSize right of
            ' drawRect.X.
            tmp1.X = drawRect.X + cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.X
            ' Bottom-left bevel, cnSize up and back to x = drawRect.X.
            tmp1.Y = tmp0.Y - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.X
            ' The left side climbs to the top-left corner (X, Y), leaving the top open.
            tmp1.Y = drawRect.Y
            retPath.AddLine(tmp0, tmp1)

            ' With isClose True, CloseFigure adds the top edge from (X, Y) back to the start at
            ' the top-right.
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸み四角形の描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathRoundRect(drawRect As RectangleF) As GraphicsPath

            Dim roundSize As Single = 0
            ' The corner arc diameter is the shorter side rounded to a Long, integer-divided by 5,
            ' plus 1, times 2. For 100 × 40 that is (8 + 1) × 2 = 18, so the corners have radius
            ' 9.
            If drawRect.Height < drawRect.Width Then
                roundSize = (CType(drawRect.Height, Long) \ 5 + 1) * 2
            Else
                roundSize = (CType(drawRect.Width, Long) \ 5 + 1) * 2
            End If

            Return CreatePathRoundRect(drawRect, roundSize)

        End Function

        ''' <summary>
        ''' 丸み四角形の描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathRoundRect(drawRect As RectangleF,
                                                   cnSize As Single) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            Dim tmp0 As New PointF(drawRect.X, drawRect.Y)
            Dim tmp1 As New PointF(tmp0.X + cnSize / 2, drawRect.Y)
            ' AddArc takes the bounding square of a full circle. A cnSize square at the top-left,
            ' starting at 180° with a sweep of 90°, draws the top-left quarter, which ends at (X +
            ' cnSize / 2, Y), the point held in tmp1.
            retPath.AddArc(tmp0.X, tmp0.Y, cnSize, cnSize, 180, 90)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' The top edge runs to Width - cnSize, where the next arc's box begins. While a figure
            ' is open, GraphicsPath adds a connecting line from each segment's end to the next
            ' segment's start, which covers the gap to the arc's start at Width - cnSize / 2.
            tmp1.X = drawRect.Width - cnSize
            retPath.AddLine(tmp0, tmp1)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.Width
            tmp1.Y = drawRect.Y + cnSize / 2
            ' Top-right quarter from 270° to 360°, in a box whose right side is x =
            ' drawRect.Width. It ends at (Width, Y + cnSize / 2), which tmp1 holds.
            retPath.AddArc(tmp0.X, tmp0.Y, cnSize, cnSize, 270, 90)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Right side, down to Height - cnSize, the top of the bottom-right arc's box.
            tmp1.Y = drawRect.Height - cnSize
            retPath.AddLine(tmp0, tmp1)

            ' The bottom-right arc's box is the cnSize square whose lower-right corner is (Width,
            ' Height). The arc runs from 0° to 90°, starting at (Width, Height - cnSize / 2).
            tmp0.X = tmp1.X - cnSize
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.Width - cnSize
            tmp1.Y = drawRect.Height
            retPath.AddArc(tmp0.X, tmp0.Y, cnSize, cnSize, CType(0, Single), 90)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            ' Bottom edge along y = drawRect.Height, from Width - cnSize to X + cnSize.
            tmp1.X = drawRect.X + cnSize
            retPath.AddLine(tmp0, tmp1)

            ' The bottom-left arc's box sits at (X, Height - cnSize), and the arc runs from 90° to
            ' 180°, ending at (X, Height - cnSize / 2), which tmp1 holds.
            tmp0.X = drawRect.X
            tmp0.Y = tmp1.Y - cnSize
            tmp1.X = drawRect.X
            tmp1.Y = drawRect.Height - cnSize / 2
            retPath.AddArc(tmp0.X, tmp0.Y, cnSize, cnSize, 90, 90)

            tmp0.X = tmp1.X
            tmp0.Y = tmp1.Y
            tmp1.X = drawRect.X
            tmp1.Y = drawRect.Y + cnSize / 2
            ' The left side climbs to (X, Y + cnSize / 2), where the first arc began, so
            ' CloseFigure adds no further length.
            retPath.AddLine(tmp0, tmp1)

            retPath.CloseFigure()

            Return retPath

        End Function

        ''' <summary>
        ''' 丸み四角形の上部のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathRoundRectForTop(drawRect As RectangleF,
                                                         isClose As Boolean) As GraphicsPath

            Dim roundSize As Single = 0
            ' The height is doubled before comparing and dividing, so the corner size is the one a
            ' whole rounded rectangle twice as tall would get. Example: 100 × 20 compares 40 with
            ' 100, giving (40 \ 5 + 1) × 2 = 18. Otherwise the width gives (Width \ 5 + 1) × 2.
            If drawRect.Height * 2 < drawRect.Width Then
                roundSize = (CType(drawRect.Height * 2, Long) \ 5 + 1) * 2
            Else
                roundSize = (CType(drawRect.Width, Long) \ 5 + 1) * 2
            End If

            Return CreatePathRoundRectForTop(drawRect, isClose, roundSize)

        End Function

        ''' <summary>
        ''' 丸み四角形の上部のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathRoundRectForTop(drawRect As RectangleF,
                                                         isClose As Boolean,
                                                         cnSize As Single) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddLine(drawRect.X, drawRect.Y + drawRect.Height, drawRect.X, drawRect.Y + drawRect.Height - cnSize / 2)

            ' The first line covers only the lowest cnSize / 2 of the left side. The rest of the
            ' side, up to where this top-left arc begins at Y + cnSize / 2, is the connecting line
            ' GraphicsPath inserts between segments of an open figure.
            retPath.AddArc(drawRect.X, drawRect.Y, cnSize, cnSize, 180, 90)

            ' Top edge between the points where the two arcs meet it, at X + cnSize / 2 and Width
            ' - cnSize / 2.
            retPath.AddLine(drawRect.X + cnSize / 2, drawRect.Y, drawRect.Width - cnSize / 2, drawRect.Y)

            ' The top-right arc's box ends at x = drawRect.Width and runs from 270° to 360°.
            retPath.AddArc(drawRect.Width - cnSize, drawRect.Y, cnSize, cnSize, 270, 90)

            ' Right side, from the arc's end down to Y + Height.
            retPath.AddLine(drawRect.Width, drawRect.Y + cnSize / 2, drawRect.Width, drawRect.Y + drawRect.Height)

            ' With isClose True, CloseFigure adds the bottom edge back to the start at (X, Y +
            ' Height).
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸み四角形の下部分のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathRoundRectForBottom(drawRect As RectangleF,
                                                            isClose As Boolean) As GraphicsPath

            Dim roundSize As Single = 0
            ' Same doubled-height rule as CreatePathRoundRectForTop, so upper and lower parts of
            ' one size get the same corners.
            If drawRect.Height * 2 < drawRect.Width Then
                roundSize = (CType(drawRect.Height * 2, Long) \ 5 + 1) * 2
            Else
                roundSize = (CType(drawRect.Width, Long) \ 5 + 1) * 2
            End If

            Return CreatePathRoundRectForBottom(drawRect, isClose, roundSize)

        End Function

        ''' <summary>
        ''' 丸み四角形の下部分のみの描画パス生成
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathRoundRectForBottom(drawRect As RectangleF,
                                                            isClose As Boolean,
                                                            cnSize As Single) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddLine(drawRect.Width, drawRect.Y, drawRect.Width, drawRect.Y + drawRect.Height - cnSize)

            ' The right side ran from Y down to Y + Height - cnSize. This bottom-right arc starts
            ' cnSize / 2 lower, at Y + Height - cnSize / 2, and a connecting line fills the gap.
            ' The arc ends at (Width - cnSize / 2, Y + Height).
            retPath.AddArc(drawRect.Width - cnSize, drawRect.Y + drawRect.Height - cnSize, cnSize, cnSize, 0, 90)

            ' Bottom edge along Y + Height, from Width - cnSize toward the bottom-left arc's end
            ' at X + cnSize / 2.
            retPath.AddLine(drawRect.Width - cnSize, drawRect.Y + drawRect.Height, drawRect.X + cnSize / 2, drawRect.Y + drawRect.Height)

            ' The bottom-left arc runs from 90° to 180°, ending at (X, Y + Height - cnSize / 2).
            retPath.AddArc(drawRect.X, drawRect.Y + drawRect.Height - cnSize, cnSize, cnSize, 90, 90)

            ' Left side, up to the top-left corner (X, Y), leaving the top open.
            retPath.AddLine(drawRect.X, drawRect.Y + drawRect.Height - cnSize, drawRect.X, drawRect.Y)

            ' With isClose True, CloseFigure adds the top edge from (X, Y) back to the start at
            ' (Width, Y).
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(左アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectL(drawRect As RectangleF) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.X, drawRect.Y, drawRect.Height - drawRect.X, drawRect.Height - drawRect.X, 90, 180)
            ' The arc before this is a half circle of diameter Height - X, drawn from 90° through
            ' 180° to 270° (bottom, left, top), which caps the left end. With X = 0 its diameter
            ' equals the height: (0, 0, 99, 49) gives a semicircle of diameter 49 centred at
            ' (24.5, 24.5). The straight edges then run along the top to x = drawRect.Width.
            retPath.AddLine(drawRect.X + drawRect.Height / 2, drawRect.Y, drawRect.Width, drawRect.Y)
            retPath.AddLine(drawRect.Width, drawRect.Y, drawRect.Width, drawRect.Height)
            retPath.AddLine(drawRect.Width, drawRect.Height, drawRect.X + drawRect.Height / 2, drawRect.Height)
            ' The bottom edge ends at X + Height / 2, and CloseFigure joins it to the arc's
            ' starting point at the bottom.
            retPath.CloseFigure()

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(左アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectLForTop(drawRect As RectangleF,
                                                           isClose As Boolean) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.X, drawRect.Y, drawRect.Height * 2, drawRect.Height * 2, 180, 90)
            ' The arc before this is a quarter circle of radius drawRect.Height in a 2 × Height
            ' square, from 180° to 270°. It rises from (X, Y + Height) to (X + Height, Y),
            ' rounding the upper-left of a capsule twice as tall as drawRect.
            Dim tmp(2) As PointF
            ' The polyline continues along the top from x = drawRect.Height to drawRect.Width,
            ' then down the right side to Y + Height.
            tmp(0) = New PointF(drawRect.Height, drawRect.Y)
            tmp(1) = New PointF(drawRect.Width, drawRect.Y)
            tmp(2) = New PointF(drawRect.Width, drawRect.Y + drawRect.Height)
            retPath.AddLines(tmp)
            ' With isClose True, CloseFigure adds the bottom edge back to the arc's start at (X, Y
            ' + Height).
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(左アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <param name="isClose">閉じ</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectLForBottom(drawRect As RectangleF,
                                                              isClose As Boolean) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            Dim tmp(2) As PointF
            ' Starts at the top-right, goes down the right side, then left along the bottom to x =
            ' drawRect.Height.
            tmp(0) = New PointF(drawRect.Width, drawRect.Y)
            tmp(1) = New PointF(drawRect.Width, drawRect.Y + drawRect.Height)
            tmp(2) = New PointF(drawRect.Height, tmp(1).Y)
            retPath.AddLines(tmp)
            ' Quarter circle in a 2 × Height square centred on (X + Height, Y), from 90° to 180°.
            ' It goes from (X + Height, Y + Height) up to (X, Y), the mirror image of the arc in
            ' CreatePathCircleRectLForTop.
            retPath.AddArc(drawRect.X, drawRect.Y - drawRect.Height, drawRect.Height * 2, drawRect.Height * 2, 90, 90)
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(右アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectR(drawRect As RectangleF) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.X + drawRect.Width - drawRect.Height, drawRect.Y, drawRect.Height - drawRect.X, drawRect.Height - drawRect.X, 270, 180)
            ' The arc before this is a half circle of diameter Height - X whose box starts at X +
            ' Width - Height. It is drawn from 270° through 0° to 90° (top, right, bottom) and
            ' caps the right end.
            Dim tmp(3) As PointF
            ' The polyline runs from the arc box's left column at the bottom to the left side, up
            ' that side, and back along the top to x = X + Width - Height. CloseFigure joins that
            ' point to the arc's start at the top.
            tmp(0) = New PointF(drawRect.X + drawRect.Width - drawRect.Height, drawRect.Height)
            tmp(1) = New PointF(drawRect.X, drawRect.Height)
            tmp(2) = New PointF(drawRect.X, drawRect.Y)
            tmp(3) = New PointF(tmp(0).X, tmp(2).Y)
            retPath.AddLines(tmp)
            retPath.CloseFigure()

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(右アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectRForTop(drawRect As RectangleF,
                                                           isClose As Boolean) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            Dim tmp(2) As PointF
            ' Starts at the bottom-left point (X, drawRect.Height), climbs the left side and runs
            ' along the top to Width - X - Height.
            tmp(0) = New PointF(drawRect.X, drawRect.Height)
            tmp(1) = New PointF(drawRect.X, drawRect.Y)
            tmp(2) = New PointF(drawRect.Width - drawRect.X - drawRect.Height, drawRect.Y)
            retPath.AddLines(tmp)
            ' Quarter circle from 270° to 360° in a square of side 2 × Height - X, whose left side
            ' is X + Width - 2 × Height and whose right side is x = drawRect.Width. When X is 0 it
            ' ends at (Width, Y + Height).
            retPath.AddArc(drawRect.X + drawRect.Width - drawRect.Height * 2, tmp(2).Y, drawRect.Height * 2 - drawRect.X, drawRect.Height * 2 - drawRect.X, 270, 90)
            ' With isClose True, CloseFigure adds the bottom edge back to the start.
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(右アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectRForBottom(drawRect As RectangleF,
                                                              isClose As Boolean) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.Width - drawRect.Height * 2, drawRect.Y - drawRect.Height, drawRect.Height * 2, drawRect.Height * 2, 0, 90)
            ' The arc before this is a quarter circle in a 2 × Height square centred on (Width -
            ' Height, Y), from 0° to 90°. It goes from (Width, Y) down to (Width - Height, Y +
            ' Height).
            Dim tmp(2) As PointF
            ' The polyline continues left along the bottom from Width - X - Height to X, then up
            ' the left side to Y.
            tmp(0) = New PointF(drawRect.Width - drawRect.X - drawRect.Height, drawRect.Y + drawRect.Height)
            tmp(1) = New PointF(drawRect.X, drawRect.Y + drawRect.Height)
            tmp(2) = New PointF(drawRect.X, drawRect.Y)
            retPath.AddLines(tmp)
            ' With isClose True, CloseFigure adds the top edge from (X, Y) back to (Width, Y).
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 丸テープ形状四角形の描画パス生成(左右アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectLR(drawRect As RectangleF) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.X, drawRect.Y, drawRect.Height - drawRect.X, drawRect.Height - drawRect.X, 90, 180)
            ' The arc before this caps the left end as in CreatePathCircleRectL. This top edge
            ' stops at X + Width - Height, where the right cap's box begins.
            retPath.AddLine(drawRect.X + drawRect.Height / 2, drawRect.Y, drawRect.X + drawRect.Width - drawRect.Height, drawRect.Y)
            ' Right cap, built the same way as in CreatePathCircleRectR, from 270° to 90° through
            ' 0°.
            retPath.AddArc(drawRect.X + drawRect.Width - drawRect.Height, drawRect.Y, drawRect.Height - drawRect.X, drawRect.Height - drawRect.X, 270, 180)
            ' Bottom edge back to the left cap. CloseFigure joins it to the left arc's start at
            ' the bottom.
            retPath.AddLine(drawRect.X + drawRect.Width - drawRect.Height, drawRect.Height, drawRect.X + drawRect.Height / 2, drawRect.Height)
            retPath.CloseFigure()

            Return retPath

        End Function

        ''' <summary>
        ''' 四角形の上半分描画パス生成(左右アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectLRForTop(drawRect As RectangleF,
                                                            isClose As Boolean) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.X, drawRect.Y, drawRect.Height * 2, drawRect.Height * 2, 180, 90)
            ' The arc before this rounds the upper-left with radius drawRect.Height, as in
            ' CreatePathCircleRectLForTop.
            Dim tmp(1) As PointF
            ' Top edge between the two quarter circles, from x = drawRect.Height to Width - X -
            ' Height.
            tmp(0) = New PointF(drawRect.Height, drawRect.Y)
            tmp(1) = New PointF(drawRect.Width - drawRect.X - drawRect.Height, drawRect.Y)
            retPath.AddLines(tmp)
            ' Upper-right quarter, as in CreatePathCircleRectRForTop, ending on the right side at
            ' x = drawRect.Width.
            retPath.AddArc(drawRect.X + drawRect.Width - drawRect.Height * 2, tmp(1).Y, drawRect.Height * 2 - drawRect.X, drawRect.Height * 2 - drawRect.X, 270, 90)
            ' With isClose True, CloseFigure adds the bottom edge from the right arc's end back to
            ' the left arc's start.
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

        ''' <summary>
        ''' 四角形の下半分描画パス生成(左右アイコン)
        ''' </summary>
        ''' <param name="drawRect">描画対象の四角形</param>
        ''' <returns>生成されたパス</returns>
        Public Shared Function CreatePathCircleRectLRForBottom(drawRect As RectangleF,
                                                               isClose As Boolean) As GraphicsPath

            ' 　戻り値設定
            Dim retPath As New GraphicsPath

            ' 　描画パス生成
            retPath.AddArc(drawRect.Width - drawRect.Height * 2, drawRect.Y - drawRect.Height, drawRect.Height * 2, drawRect.Height * 2, 0, 90)
            ' The arc before this is the lower-right quarter, as in
            ' CreatePathCircleRectRForBottom, ending at (Width - Height, Y + Height).
            Dim tmp(1) As PointF
            ' The two points are equal, so they only place the path's current point. The bottom
            ' edge itself is the line GraphicsPath inserts to reach the start of the next arc at
            ' (X + Height, Y + Height).
            tmp(0) = New PointF(drawRect.Width - drawRect.X - drawRect.Height, drawRect.Y + drawRect.Height)
            tmp(1) = New PointF(drawRect.Width - drawRect.X - drawRect.Height, drawRect.Y + drawRect.Height)
            retPath.AddLines(tmp)
            ' Lower-left quarter, as in CreatePathCircleRectLForBottom, ending at (X, Y).
            retPath.AddArc(drawRect.X, drawRect.Y - drawRect.Height, drawRect.Height * 2, drawRect.Height * 2, 90, 90)
            ' With isClose True, CloseFigure adds the top edge from (X, Y) back to the right arc's
            ' start at (Width, Y).
            If isClose = True Then
                retPath.CloseFigure()
            End If

            Return retPath

        End Function

#End Region

    End Class

End Namespace
