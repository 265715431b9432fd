''' <summary>
''' Draws the overall diagram from the shared layout arrays. Each indexed table is a yellow box, and
''' its index boxes hang off a gray elbow line. A click on a table box opens that table's detail
''' diagram. Paint and MouseClick both work in unscrolled layout coordinates, so they must agree
''' with positions computed before the form is shown.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		Text = "全体図"
		'SetData1 は半角1文字を 6.4 ドットとして箱の幅を決める
		Font = New Font(FontFamily.GenericMonospace, 8)
		BackColor = Color.White
		AutoScroll = True
		ClientSize = New Size(1000, 600)
	End Sub

	Private Sub Form2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		' This runs on hiding as well as showing, so the scroll extent follows the latest WidthF2
		' and HeiF2.
		AutoScrollMinSize = New Size(WidthF2, HeiF2)
		Invalidate()
		If Visible Then ToFront(Me)
	End Sub

	Private Sub Form2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Dim g As Graphics = e.Graphics
		Dim t, j As Integer
		Dim sb As Brush
		' AutoScrollPosition is zero or negative, so shifting by it lets each box be drawn at its
		' unscrolled layout position.
		g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
		g.DrawString("索引のある表 : " & tCount & "   主キー索引 : " & indexCount2 & "   その他の索引 : " & indexCount3, Font, Brushes.Black, 30, 20)
		For t = 0 To tCount - 1
			g.FillRectangle(Brushes.LightYellow, iLeft(t), iTop(t), iWid(t), iHei(t))
			g.DrawRectangle(Pens.Black, iLeft(t), iTop(t), iWid(t), iHei(t))
			g.DrawString("(" & t + 1 & ") " & tabName(t), Font, Brushes.Black, iLeft(t) + 2, iTop(t) + 4)
			g.DrawString("索引数 : " & indCount(t), Font, Brushes.Black, iLeft(t) + 2, iTop(t) + 22)
			For j = indStart(t) To indEnd(t)
				' The elbow runs down from 20 px inside the table box's bottom to the index box's
				' mid-height (top plus 7), then right to its left edge.
				g.DrawLine(Pens.Gray, iLeft(t) + 20, iTop(t) + iHei(t), iLeft(t) + 20, indTop(j) + 7)
				g.DrawLine(Pens.Gray, iLeft(t) + 20, indTop(j) + 7, indLeft(j), indTop(j) + 7)
				'主キー索引は色を変える
				If indPkFlg(j) = 1 Then sb = Brushes.Pink Else sb = Brushes.LightCyan
				g.FillRectangle(sb, indLeft(j), indTop(j), indWid(j), indHei(j))
				g.DrawRectangle(Pens.Black, indLeft(j), indTop(j), indWid(j), indHei(j))
				g.DrawString("(" & j - indStart(t) + 1 & ")" & indName(j) & "[" & indCol(j) & "]", Font, Brushes.Black, indLeft(j) + 1, indTop(j) + 1)
			Next
		Next
	End Sub

	Private Sub Form2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
		' This undoes the paint offset. When scrolled 100 down, AutoScrollPosition.Y is -100, so a
		' click at e.Y 50 is layout y 150.
		Dim x As Integer = e.X - AutoScrollPosition.X
		Dim y As Integer = e.Y - AutoScrollPosition.Y
		Dim t As Integer
		For t = 0 To tCount - 1
			If x >= iLeft(t) And x <= iLeft(t) + iWid(t) And y >= iTop(t) And y <= iTop(t) + iHei(t) Then
				SelectTableName = tabName(t)
				Form1.DispChild2(SelectTableName)
				Exit Sub
			End If
		Next
	End Sub

End Class
