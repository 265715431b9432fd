''' <summary>
''' Reads which columns belong to which index of the selected table, then draws that table's detail
''' diagram. On showing, SQL(10) gives the column count that sizes indColName and indColNo. SQL(11)
''' then returns column names index by index; each is given an index number by counting off indCol
''' rows per index from indStart. Paint draws the column list, the index boxes to its right, and a
''' blue line from each column to each index containing it.
''' </summary>
Public Class Form3

	Private tNo As Integer = -1
	'索引の列 : SQL(11)の順に列名と、それを含む索引の番号
	Friend indColName() As String
	Friend indColNo() As Integer
	Private indColCount As Integer

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub Form3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Visible Then Exit Sub
		ToFront(Me)
		Dim j, k, n As Integer
		indColCount = 0
		tNo = Form1.GetTabNo(SelectTableName, tCount, tabName)
		If tNo = -1 Or loginFlg = 0 Then Exit Sub

		' The table name is spliced in and closed by the appended quote, so SQL(10) must end with
		' an opening quote.
		oleCmd = New System.Data.OleDb.OleDbCommand(SQL(10) & SelectTableName & "'", oleCn)
		oleReader = oleCmd.ExecuteReader()
		oleReader.Read()
		indColCount = oleReader.GetValue(0)
		oleReader.Close()
		oleCmd.Dispose()
		' ReDim with the count as upper bound leaves one spare slot, and a count of 0 still gives
		' one element.
		ReDim indColName(indColCount)
		ReDim indColNo(indColCount)

		'表の索引順に、それぞれ indCol 列ずつ
		oleCmd = New System.Data.OleDb.OleDbCommand(SQL(11) & SelectTableName & "'", oleCn)
		oleReader = oleCmd.ExecuteReader()
		j = indStart(tNo)
		k = 0
		n = 0
		While oleReader.Read()
			' Example: t1_bc has 2 columns and t1_pkey has 1, so rows b, c, a get numbers 0, 0, 1.
			' After two rows n equals indCol(0), so a moves on to the next index.
			If n = indCol(j) Then j = j + 1 : n = 0
			indColName(k) = oleReader.GetValue(0)
			indColNo(k) = j
			n = n + 1
			k = k + 1
		End While
		oleReader.Close()
		oleCmd.Dispose()
		' Example: 3 columns and 2 indexes give max(20*4, 60*2) = 120, plus 80 makes 200.
		AutoScrollMinSize = New Size(900, 80 + Math.Max(20 * (iEnd(tNo) - iStart(tNo) + 2), 60 * indCount(tNo)))
		Invalidate()
	End Sub

	Private Sub Form3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Dim g As Graphics = e.Graphics
		Dim c, j, k, tw, tx, y As Integer
		Dim sizeStr, pkStr As String
		Dim sb As Brush
		g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
		If tNo = -1 Then Exit Sub
		'表と列
		tw = 8 * Form1.GetLength(tabName(tNo)) + 20
		For c = iStart(tNo) To iEnd(tNo)
			tw = Math.Max(tw, 8 * Form1.GetLength(colName(c)) + 20)
		Next
		g.FillRectangle(Brushes.LightYellow, 30, 30, tw, 20 * (iEnd(tNo) - iStart(tNo) + 2))
		g.DrawRectangle(Pens.Black, 30, 30, tw, 20 * (iEnd(tNo) - iStart(tNo) + 2))
		g.DrawLine(Pens.Black, 30, 50, 30 + tw, 50)
		g.DrawString(tabName(tNo), Font, Brushes.Black, 34, 34)
		For c = iStart(tNo) To iEnd(tNo)
			g.DrawString(colName(c), Font, Brushes.Black, 34, 54 + 20 * (c - iStart(tNo)))
		Next
		'索引
		tx = tw + 180
		For j = indStart(tNo) To indEnd(tNo)
			If indPkFlg(j) = 1 Then sb = Brushes.Pink : pkStr = "[主キー] " Else sb = Brushes.LightCyan : pkStr = ""
			If indexSize(j) = -999 Then sizeStr = "不明" Else sizeStr = indexSize(j) & " bytes"
			y = 30 + 60 * (j - indStart(tNo))
			g.FillRectangle(sb, tx, y, 440, 40)
			g.DrawRectangle(Pens.Black, tx, y, 440, 40)
			g.DrawString(pkStr & indName(j) & "  (" & indCol(j) & "列)", Font, Brushes.Black, tx + 4, y + 4)
			g.DrawString(indType(j) & "  " & unique(j) & "  表領域 : " & tabSpace(j) & "  サイズ : " & sizeStr, Font, Brushes.Black, tx + 4, y + 22)
		Next
		'索引と、それが含む列を結ぶ
		For k = 0 To indColCount - 1
			For c = iStart(tNo) To iEnd(tNo)
				If colName(c) = indColName(k) Then
					' Each line runs from the table box's right edge at the column row's middle to
					' the index box's left edge at its middle.
					g.DrawLine(Pens.Blue, 30 + tw, 60 + 20 * (c - iStart(tNo)), tx, 50 + 60 * (indColNo(k) - indStart(tNo)))
				End If
			Next
		Next
	End Sub
End Class
