Imports System.Text
Imports System.IO
''' <summary>
''' MDI parent form that manages the Oracle session, reads table and index metadata into shared
''' arrays, computes diagram coordinates for them, and keeps the back and forward history shown in
''' child2.
''' </summary>
Public Class Form1

	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

	End Sub

	Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		WindowState = FormWindowState.Maximized
        Text = Title
        ' child and child2 become MDI children, so they open inside this maximized window.
        child.MdiParent = Me
		child2.MdiParent = Me

		' The scroll bar serves only as a progress gauge and is shown just while a metadata read
		' runs.
		HScrollBar1.Visible = False
	End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'インスタンス化
        Dim f4 As Form4 = New Form4()
        Dim ans As MsgBoxResult
        ' A cancelled re-login leaves the current session untouched; otherwise the connection is
        ' closed and the state is reset before Form4 opens.
        If loginFlg = 1 Then
            ans = MsgBox("  現在　ユーザ名 : " & UserName & " でログインしています。ログインをし直しますか？", MsgBoxStyle.OkCancel, "警告")
            If ans = MsgBoxResult.Cancel Then
                MsgBox("  オラクルへのログインのし直しは中止されました。 ", MsgBoxStyle.OkOnly, "情報")
                Exit Sub
            End If
        End If
        oleCn.Close()
        loginFlg = 0
        ' Zeroing tCount and cCount marks any previously read metadata as stale for the next
        ' session.
        tCount = 0
        cCount = 0
        f4.Show()
        Panel1.Visible = False
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        LogoutFromOracle()
    End Sub
    ''' <summary>
    ''' With loginFlg 0 it only reports that no session exists; with 1 it asks for confirmation
    ''' before closing the connection.
    ''' </summary>
    Public Sub LogoutFromOracle()
        Dim ans As MsgBoxResult
        If loginFlg = 0 Then
            MsgBox("  現在Oracleにはログインしていません。 ", MsgBoxStyle.OkOnly, "通知")

        ElseIf loginFlg = 1 Then
            ans = MsgBox("    ユーザ名 : " & UserName & " でオラクルからログアウトします。よろしいですか？", MsgBoxStyle.OkCancel, "警告")
            If ans = MsgBoxResult.Cancel Then
                MsgBox("  オラクルからログアウトする処理はキャンセルされました。 ", MsgBoxStyle.OkOnly, "通知")
            Else
                oleCn.Close()
                MsgBox("  ユーザ名 : " & UserName & " のOracleからログアウトしました。  ", MsgBoxStyle.OkOnly, "ログアウト通知")
                ' loginFlg is cleared only after Close has returned, so a failing Close leaves the
                ' flag at 1.
                loginFlg = 0
            End If
        End If
    End Sub
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If loginFlg = 0 Then
            MsgBox("  現在あなたは Oracleには ログインしていません。 ", MsgBoxStyle.OkOnly, "ログイン状況")
        ElseIf loginFlg = 1 Then
            MsgBox("   現在 ユーザ名 : " & UserName & " ,  接続文字列 : " & CnString & " でオラクルにログインしています。  ", MsgBoxStyle.OkOnly, "ログイン情報")

        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        child.Visible = False

        ' The gauge's 0 to 100 range is split into four quarters: grouping indexes (0-25),
        ' ReadColumn (25-50), ReadConst2 (50-75) and ReadIndexSize (75-100).
        Label1.Left = 10 : Label1.Top = 15
        HScrollBar1.Left = 10 : HScrollBar1.Top = 25
        HScrollBar1.Width = 1200
        HScrollBar1.Visible = True
        ReadConst()
        HScrollBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Runs the full pipeline: count rows, size the arrays, group index rows per table, lay them
    ''' out with SetData1, read columns and constraint names, flag matching indexes, read sizes,
    ''' then show child; any runtime error jumps to L0.
    ''' </summary>
    Public Sub ReadConst()
        On Error GoTo L0

        Dim i, TableNo As Integer
        Dim tablen, IndxName, IndxType, UniqueStr, TabSpaceStr As String
        Dim cCount2 As Integer = 0

        If loginFlg = 0 Then
            HScrollBar1.Visible = False
            MsgBox(" オラクルにログインしていません ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'テーブルカウント
        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(1), oleCn)
        ' Every row of SQL(1) is counted one by one, and the total only sizes the table arrays;
        ' tCount is overwritten at the end of grouping with the real number of distinct tables.
        oleReader = oleCmd.ExecuteReader()
        Dim j As Integer = 0
        While (oleReader.Read())
            j = j + 1
        End While
        tCount = j
        oleReader.Close()
        oleCmd.Dispose()
        If tCount = 0 Then
            HScrollBar1.Visible = False
            MsgBox(" ユーザ" & UserName & " は索引のあるを所有していません。別の索引を所有するユーザでログインして下さい。", MsgBoxStyle.Critical, "　警告")
            Exit Sub
        End If

        '制約カウント
        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(2), oleCn)
        oleReader = oleCmd.ExecuteReader()
        oleReader.Read()
        ' The first column of SQL(2)'s single row sizes every per-index array.
        cCount = oleReader.GetValue(0)
        oleReader.Close()
        oleCmd.Dispose()

        'テーブル配列
        ReDim tabName(tCount)
        ReDim iStart(tCount)
        ReDim iEnd(tCount)
        ReDim indCount(tCount)
        ReDim indStart(tCount)
        ReDim indEnd(tCount)
        ReDim chLeng(tCount)

        ReDim iTop(tCount)
        ReDim iLeft(tCount)
        ReDim iHei(tCount)
        ReDim iWid(tCount)
        '索引配列
        ReDim indName(cCount)
        ReDim indType(cCount)
        ReDim unique(cCount)
        ReDim tabSpace(cCount)
        ReDim indTop(cCount)
        ReDim indLeft(cCount)
        ReDim indHei(cCount)
        ReDim indWid(cCount)
        ReDim indCol(cCount)
        ReDim indPkFlg(cCount)
        ReDim indexSize(cCount)
        '制約項目リード
        Text = Title & "　表,索引の読み取り"
        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(3), oleCn)
        oleReader = oleCmd.ExecuteReader()

        ' Flags are reset so that indexes from an earlier read are not left marked.
        For i = 0 To cCount
            indPkFlg(i) = 0
        Next
        Dim indexName As String
        Dim tName As String
        TableNo = 0
        i = 0
        tName = ""
        indexName = ""
        ' Rows must arrive ordered by table and then by index, because consecutive rows of one
        ' index are counted as its columns; e.g. (T1,I1),(T1,I1),(T1,I2),(T2,I3) yields indName
        ' I1,I2,I3, indCol 2,1,1, indStart 0,2, indEnd 1,2, indCount 2,1.
        While oleReader.Read
            tablen = oleReader.GetValue(0)
            IndxName = oleReader.GetValue(1)
            IndxType = oleReader.GetValue(2)
            UniqueStr = oleReader.GetValue(3)
            TabSpaceStr = oleReader.GetValue(4)
            ' Both trackers are still empty only on the first row, which opens table slot 0 and
            ' index slot 0.
            If tName = "" And indexName = "" Then
                'スタート時
                tabName(TableNo) = tablen
                indStart(TableNo) = i
                indName(i) = IndxName
                indType(i) = IndxType
                unique(i) = UniqueStr
                tabSpace(i) = TabSpaceStr
                indCol(i) = 1
                i = i + 1
                indCount(TableNo) = 1
                tName = tablen
                indexName = IndxName
            ElseIf tablen = tName And IndxName = indexName Then
                'テーブル一致、索引一致
                indCol(i - 1) = indCol(i - 1) + 1
            ElseIf tablen = tName And IndxName <> indexName Then
                'テーブル一致、索引不一致
                indName(i) = IndxName
                ' A new index on the same table takes the next index slot and raises that table's
                ' index count.
                indType(i) = IndxType
                unique(i) = UniqueStr
                tabSpace(i) = TabSpaceStr
                indCol(i) = 1
                i = i + 1
                ' indexName is updated so that following rows of this index are treated as extra
                ' columns.
                indCount(TableNo) = indCount(TableNo) + 1
                indexName = IndxName
            ElseIf tablen <> tName Then
                'テーブル不一致
                indEnd(TableNo) = i - 1
                TableNo = TableNo + 1
                tabName(TableNo) = tablen
                indStart(TableNo) = i
                indName(i) = IndxName
                indType(i) = IndxType
                unique(i) = UniqueStr
                tabSpace(i) = TabSpaceStr
                indCol(i) = 1
                i = i + 1
                indCount(TableNo) = 1
                tName = tablen
                indexName = IndxName
            End If
            ' Maps grouping progress into the first quarter of the gauge; e.g. TableNo 5 of tCount
            ' 20 gives 25*5/20 = 6.25.
            scValue = 25 * TableNo / tCount
            HScrollBar1.Value = scValue
        End While
        ' TableNo is zero-based, so adding 1 gives the number of distinct tables actually grouped.
        tCount = TableNo + 1
        indEnd(TableNo) = i - 1
        oleReader.Close()
        oleCmd.Dispose()
        ' i has been advanced once per distinct index, so it equals the number of filled index
        ' slots.
        indexCount1 = i
        ' SetData1 depends on indCount, indStart, indEnd, indCol and indName, so it can run only
        ' after grouping.
        SetData1()

        ReadColumn()
        ReadConst2()
        ' An index is flagged when its name appears among the constraint names, which is why
        ' ReadConst2 must fill constName first.
        For i = 0 To indexCount1 - 1
            IndxName = indName(i)
            Dim cNo As Integer
            cNo = GetConstNo(IndxName)
            If cNo <> -1 Then
                indPkFlg(i) = 1
            End If
        Next
        ' ReadIndexSize looks up names through GetIndexNo, which needs indName and indexCount1 to
        ' be set already.
        ReadIndexSize()

        '全体図描画
        Text = Title & "　全体図描画"
        ' Splits the indexes into flagged (indexCount2) and unflagged (indexCount3) counts.
        indexCount2 = 0
        indexCount3 = 0
        For i = 0 To indexCount1 - 1
            If indPkFlg(i) = 1 Then
                indexCount2 = indexCount2 + 1
            Else
                indexCount3 = indexCount3 + 1
            End If
        Next
        child.Visible = True
        child.Left = 0
        child.Top = 0
        Exit Sub
L0:
        ' The handler releases whichever reader and command exist and shows the error number and
        ' description; arrays filled before the error keep their contents.
        If Not oleReader Is Nothing Then oleReader.Close()
        If Not oleCmd Is Nothing Then oleCmd.Dispose()
        MsgBox(Err.Number & ":" & Err.Description)
    End Sub
    '*********
    '  関数
    '*********
    Public Function GetTabNo(ByVal tabNamew As String, ByVal tCount As Integer, ByVal tabName() As String) As Integer
        Dim i As Integer
        ' Linear search over the first tCount names that returns the first matching position, or
        ' -1; the parameters shadow the fields of the same names.
        For i = 0 To tCount - 1
            If tabNamew = tabName(i) Then
                GetTabNo = i
                Exit Function
            End If
        Next i
        GetTabNo = -1
    End Function
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ReadConst()
    End Sub

    Private Sub MenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim ans As MsgBoxResult
        ans = MsgBox(" このプログラムを終了します。よろしいですか？", MsgBoxStyle.YesNo, "プログラム終了")
        If ans = MsgBoxResult.No Then Exit Sub
        ' End stops the whole process immediately after the connection is closed.
        If loginFlg = 1 Then oleCn.Close()
        End

    End Sub
    ''' <summary>
    ''' Reads the count from SQL(4) and then the names from SQL(5) into constName, driving the third
    ''' quarter of the gauge.
    ''' </summary>
    Public Sub ReadConst2()

        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(4), oleCn)
        oleReader = oleCmd.ExecuteReader()
        oleReader.Read()
        constCount = oleReader.GetValue(0)
        oleReader.Close()
        oleCmd.Dispose()

        ReDim constName(constCount)

        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(5), oleCn)
        oleReader = oleCmd.ExecuteReader()
        Dim TCount2 As Integer = 0
        While oleReader.Read()
            constName(TCount2) = oleReader.GetValue(0)
            TCount2 = TCount2 + 1
            ' Example: the 3rd of 12 names gives 25*3/12 = 6.25, which is shifted by 50 into the
            ' 50-75 band.
            scValue = 25 * TCount2 / constCount
            HScrollBar1.Value = scValue + 50
        End While
        oleReader.Close()
        oleCmd.Dispose()

    End Sub
    ''' <summary>
    ''' Stores each row's size in the slot of the index with the same name; rows naming no known
    ''' index are skipped, and the local scValue hides any outer one.
    ''' </summary>
    Public Sub ReadIndexSize()
        Dim IndxSize As Integer
        Dim IndxName As String
        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(13), oleCn)

        oleReader = oleCmd.ExecuteReader()
        Dim TCount2 As Integer = 0
        Dim indexNo As Integer
        Dim scValue As Integer
        While oleReader.Read()
            IndxName = oleReader.GetValue(0)
            IndxSize = oleReader.GetValue(1)
            indexNo = GetIndexNo(IndxName)
            If indexNo <> -1 Then
                indexSize(indexNo) = IndxSize
            End If

            TCount2 = TCount2 + 1
            scValue = 25 * TCount2 / tCount
            ' The row count can exceed tCount, so the value is capped; e.g. 30 rows with tCount 20
            ' gives 37.5, capped to 25, keeping the gauge at or below 100.
            If scValue > 25 Then scValue = 25
            HScrollBar1.Value = scValue + 75
        End While
        oleReader.Close()
        oleCmd.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the first slot whose name matches, or -1; when several tables have an index of the
    ''' same name, the lowest slot wins.
    ''' </summary>
    Public Function GetIndexNo(ByVal indexNamew As String) As Integer

        Dim i As Integer

        For i = 0 To indexCount1 - 1
            If indexNamew = indName(i) Then
                GetIndexNo = i
                Exit Function
            End If
        Next i
        GetIndexNo = -1
    End Function
    ''' <summary>
    ''' Same first-match linear search over the constCount names read by ReadConst2.
    ''' </summary>
    Public Function GetConstNo(ByVal conName As String) As Integer

        Dim i As Integer
        For i = 0 To constCount - 1
            If conName = constName(i) Then
                GetConstNo = i
                Exit Function
            End If
        Next i
        GetConstNo = -1
    End Function
    ''' <summary>
    ''' Exchanges the two strings in place through ByRef parameters.
    ''' </summary>
    Public Sub tabSwap(ByRef tab1 As String, ByRef tab2 As String)
        Dim t As String
        t = tab1
        tab1 = tab2
        tab2 = t
    End Sub
    ''' <summary>
    ''' Computes pixel boxes for every table and its indexes, arranged in a near-square grid, and
    ''' stores the overall canvas size in WidthF2 and HeiF2.
    ''' </summary>
    Public Sub SetData1()
        Dim tLeng, ldm, ldm2 As Integer
        Dim xSpace As Integer = 64
        Dim ySpace As Integer = 30
        Dim ySpace2 As Integer = 60
        Dim indCount2, rowNo, Top As Integer, tableNo As Integer
        Dim tableCount, rowWidth, columnNo, xlen As Integer
        Dim WidthF, WidthF3, indNum, indexNo1, j, k As Integer

        WidthF2 = 0
        HeiF2 = 0

        Dim tabName1 As String
        For tableCount = 0 To tCount - 1
            tabName1 = tabName(tableCount)
            tLeng = GetLength(tabName1)
            '数字文字
            If tableCount < 9 Then
                ldm = 4
            ElseIf tableCount < 99 Then
                ldm = 5
            ElseIf tableCount < 999 Then
                ldm = 6
            Else
                ldm = 7
            End If
            tLeng = tLeng + ldm
            ' Sets a minimum width for the header line; e.g. table 0 with 2 indexes gives 12 + 3 +
            ' 3 - 1 = 17, so a 3-character name plus ldm 4 (7) is raised to 17.
            ldm2 = 12 + GetSpaceNo(tableCount + 1) + GetSpaceNo(indCount(tableCount)) - 1
            If tLeng < ldm2 Then tLeng = ldm2
            chLeng(tableCount) = tLeng
        Next tableCount
        Dim tCount4 As Integer

        ' CInt rounds the square root to the nearest integer, and rows run from 0 to tCount4, one
        ' extra row; e.g. tCount 10 gives 3 columns and up to 12 cells, and tCount 6 gives 2
        ' columns over 3 rows.
        tCount4 = CInt(Math.Sqrt(tCount))
        tableNo = 0
        Top = 0
        For rowNo = 0 To tCount4
            'まず横の長さを決定
            indCount2 = 0 '縦方向索引数（最大）
            rowWidth = 0
            For columnNo = 0 To tCount4 - 1
                If tableNo >= tCount Then Exit For
                'テーブル名による長さ
                tLeng = indCount(tableNo) * 20
                ldm = 3
                ldm2 = 14 * ldm
                ' Converts character units to pixels at 6.4 per character; e.g. chLeng 17 gives
                ' 108.8, stored as 109.
                xlen = chLeng(tableNo) * xSpace / 10 '文字数
                WidthF = xlen
                If WidthF < 100 Then WidthF = 100
                ' Each box is offset by ySpace2 (60) from the row top and by ySpace (30) from the
                ' running row width; the header height is 14 * 3 = 42.
                iTop(tableNo) = Top + ySpace2
                iLeft(tableNo) = rowWidth + ySpace
                iWid(tableNo) = WidthF
                iHei(tableNo) = ldm2
                indNum = indEnd(tableNo) - indStart(tableNo) + 1
                indexNo1 = indStart(tableNo)
                ' Index boxes are stacked 22 pixels apart under the table header and indented by
                ' 40, and the table widens until each index fits with that indent.
                For k = 0 To indNum - 1
                    j = indexNo1 + k
                    xlen = GetLength(indName(j))
                    'インデックス番号
                    xlen = xlen + GetSpaceNo(k + 1) + GetSpaceNo(indCol(j))
                    WidthF3 = xlen * xSpace / 10 '文字数
                    indLeft(j) = iLeft(tableNo) + 40
                    ' Example: iTop 60, header 42 and k = 1 give 60 + 42 + 12 + 22 = 136.
                    indTop(j) = iTop(tableNo) + iHei(tableNo) + 12 + k * 22
                    indHei(j) = 14
                    indWid(j) = WidthF3
                    If WidthF < WidthF3 + 40 Then WidthF = WidthF3 + 40
                Next
                ' The row height becomes the tallest table's 42 plus 20 per index.
                If indCount2 < ldm2 + tLeng Then indCount2 = ldm2 + tLeng
                tableNo = tableNo + 1
                ' The next column starts after this table's final width plus a 60-pixel gap.
                rowWidth = rowWidth + WidthF + ySpace2
            Next columnNo
            If WidthF2 < rowWidth Then WidthF2 = rowWidth
            ' Each row is placed below the previous row's tallest table, with 50 pixels of
            ' spacing.
            Top = Top + indCount2 + 50
        Next rowNo
        ' Margins are added so the canvas extends past the last box.
        WidthF2 = WidthF2 + 50
        HeiF2 = Top + 80
    End Sub
    Public Function GetLength(ByVal DataStr As String) As Integer
        '文字列の長さ（半角＝１、全角＝２）を得る
        'DataStr : 文字列
        Dim chStr As String
        Dim chPos, Leng, rb As Integer
        rb = DataStr.Length
        Leng = 0
        For chPos = 0 To rb - 1
            chStr = DataStr.Substring(chPos, 1)
            ' Any character whose Asc value is zero or below counts as 2; every other character
            ' counts as 1.
            Dim c As Integer = Asc(chStr)
            If c > 0 Then
                Leng = Leng + 1
            Else
                Leng = Leng + 2
            End If
        Next
        GetLength = Leng
    End Function
    ''' <summary>
    ''' Returns the digit count plus 2; e.g. 7 gives 3, 42 gives 4 and 500 gives 5.
    ''' </summary>
    Public Function GetSpaceNo(ByVal No As Integer) As Integer
        Dim retNo As Integer
        If No < 10 Then
            retNo = 3
        ElseIf No < 100 Then
            retNo = 4
        ElseIf No < 1000 Then
            retNo = 5
        Else
            retNo = 6
        End If
        GetSpaceNo = retNo
    End Function

    ''' <summary>
    ''' Reads the column count into cCount, then the (table, column) rows into colName, recording
    ''' iStart and iEnd column ranges per table and driving the second quarter of the gauge.
    ''' </summary>
    Public Sub ReadColumn()

        Dim tabName1, tabName2 As String
        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(8), oleCn)
        oleReader = oleCmd.ExecuteReader()
        oleReader.Read()
        cCount = oleReader.GetValue(0)
        oleReader.Close()
        oleCmd.Dispose()

        ReDim colName(cCount)
        tabName1 = ""
        Dim tableNo2 As Integer = -1
        oleCmd = New System.Data.OleDb.OleDbCommand(SQL(9), oleCn)
        oleReader = oleCmd.ExecuteReader()
        Dim j As Integer = 0
        Dim TCount2 As Integer = 0
        Dim tableNo As Integer
        Dim tableNo1 As Integer
        While oleReader.Read()
            tabName2 = oleReader.GetValue(0)
            colName(j) = oleReader.GetValue(1)
            ' Columns of tables missing from tabName are skipped and take no slot in colName, so j
            ' advances only for known tables.
            tableNo = GetTabNo(tabName2, tCount, tabName)
            If tableNo <> -1 Then
                ' tableNo1 keeps the previous table so that its iEnd can be closed when the table
                ' name changes; rows must be grouped by table.
                tableNo1 = tableNo2
                tableNo2 = tableNo
                If tabName2 <> tabName1 Then
                    If tabName1 = "" Then
                        iStart(tableNo2) = j '開始位置設定
                    Else
                        iEnd(tableNo1) = j - 1
                        iStart(tableNo2) = j
                    End If
                End If
                tabName1 = tabName2
                j = j + 1
            End If
            TCount2 = TCount2 + 1
            scValue = 25 * TCount2 / cCount
            HScrollBar1.Value = scValue + 25
        End While
        ' Closes the range of the last table seen after the final row.
        iEnd(tableNo2) = j - 1
        oleReader.Close()
        oleCmd.Dispose()

    End Sub
    '*************
    '  第２子画面
    '*************
    Public Sub DispChild2(ByVal SelectTableName As String)
        ' StackCount points one past the current entry; writing an empty string after the push
        ' discards any forward history.
        Stack(StackCount) = SelectTableName
        StackCount = StackCount + 1
        Stack(StackCount) = ""

        child2.StatusBarPanel2.Text = " " & SelectTableName & " の表索引関連図を表示しました。 表示履歴No." & StackCount & " 最大履歴No." & GetMaxHist()
        child2.Text = SelectTableName & " の表索引関連図  " & StackData()
        ' child2 is hidden and shown again so that it appears afresh with the new title.
        child2.Visible = False
        child2.Visible = True
        child2.Top = 30
        child2.Left = 0
    End Sub
    Public Sub DispChild2_2(ByVal SelectTableName As String)

        ' Performs exactly the same push and display steps as DispChild2.
        Stack(StackCount) = SelectTableName
        StackCount = StackCount + 1
        Stack(StackCount) = ""

        child2.StatusBarPanel2.Text = " " & SelectTableName & " の表索引関連図を表示しました。 表示履歴No." & StackCount & " 最大履歴No." & GetMaxHist()
        child2.Text = SelectTableName & " の表索引関連図  " & StackData()
        child2.Visible = False
        child2.Visible = True
        child2.Top = 30
        child2.Left = 0
    End Sub
    '******************
    '  表示メニュー添
    '******************
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click

        'スタック初期化
        StackCount = 0
        ' Emptying slots 0 and 1 leaves no history, so GetMaxHist returns 0 and forward navigation
        ' stops.
        Stack(0) = ""
        Stack(1) = ""
        child2.Visible = False
    End Sub
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' Keeps only the current table as the single history entry.
        If StackCount = 0 Then Exit Sub
        SelectTableName = Stack(StackCount - 1)
        Stack(0) = SelectTableName
        Stack(1) = ""
        StackCount = 1
        child2.StatusBarPanel2.Text = " 表示履歴を消去しました。   表示履歴No." & StackCount & " 最大履歴No." & GetMaxHist()
        child2.Text = SelectTableName & "　の参照制約図  " & StackData()

        child2.Visible = False
        child2.Visible = True
        child2.Top = 30
        child2.Left = 0

    End Sub
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ' Going back needs at least two entries, because the current table sits at StackCount - 1.
        If StackCount < 2 Then
            child2.StatusBarPanel2.Text = " これ以上図を後退する事はできません"
            Exit Sub
        End If

        StackCount = StackCount - 1
        SelectTableName = Stack(StackCount - 1)
        child2.StatusBarPanel2.Text = " " & SelectTableName & " の参照制約を表示しました。 表示履歴No." & StackCount & " 最大履歴No." & GetMaxHist()
        child2.Text = SelectTableName & "　の参照制約図  " & StackData()
        child2.Visible = False
        child2.Visible = True
        child2.Top = 30
        child2.Left = 0

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        ' Forward navigation is possible only while the slot at StackCount still holds a name left
        ' by earlier back moves.
        If Stack(StackCount) = "" Then
            child2.StatusBarPanel2.Text = " これ以上図を前進する事はできません"
            Exit Sub
        End If
        SelectTableName = Stack(StackCount)
        StackCount = StackCount + 1
        child2.StatusBarPanel2.Text = " " & SelectTableName & " の参照制約を表示しました。 表示履歴No." & StackCount & " 最大履歴No." & GetMaxHist()
        child2.Text = SelectTableName & "　の参照制約図  " & StackData()
        child2.Visible = False
        child2.Visible = True
        child2.Top = 30
        child2.Left = 0

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Builds the breadcrumb shown in the title; e.g. Stack A,B,C,"" with StackCount 2 gives "A
    ''' -&gt; [B]  &lt;- C".
    ''' </summary>
    Public Function StackData() As String
        Dim i, j As Integer
        Dim tabName1 As String
        Dim stackDisp As String
        stackDisp = ""
        If StackCount >= 2 Then
            For i = 0 To StackCount - 2
                If i <> 0 Then stackDisp = stackDisp & " -> "
                stackDisp = stackDisp & Stack(i)
            Next
            stackDisp = stackDisp & " -> "
        End If
        tabName1 = "[" & Stack(StackCount - 1) & "] "
        stackDisp = stackDisp & tabName1
        ' Forward entries are appended until the first empty slot, with 999 as the last slot
        ' checked.
        For i = StackCount To 999
            If Stack(i) = "" Then Exit For
            stackDisp = stackDisp & " <- " & Stack(i)
        Next
        ' When the bracket lies past character 120, only the text starting 120 characters before
        ' it is kept, behind a "... " prefix.
        j = InStr(stackDisp, "[")
        If j > 120 Then
            stackDisp = "... " & Mid(stackDisp, j - 120)
        End If
        StackData = stackDisp

    End Function

    ''' <summary>
    ''' The first empty slot equals the total history length; if no slot from 0 to 999 is empty, it
    ''' returns 0.
    ''' </summary>
    Public Function GetMaxHist() As Integer
        Dim i As Integer
        For i = 0 To 999
            If Stack(i) = "" Then
                GetMaxHist = i
                Exit Function
            End If
        Next
        GetMaxHist = 0
    End Function
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ans As MsgBoxResult
        ans = MsgBox("　プログラムを終了します。よろしいですか？　", MsgBoxStyle.YesNo, "警告")
        ' Answering No cancels the close; otherwise the connection is closed and the process ends.
        If ans = MsgBoxResult.No Then
            e.Cancel = True
            Exit Sub
        End If
        If loginFlg = 1 Then oleCn.Close()
        End

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' The splash text is drawn on every paint, and each brush and font is disposed before the
        ' handler returns.
        Dim sb2 As New SolidBrush(System.Drawing.Color.DarkBlue)
        Dim sb4 As New SolidBrush(System.Drawing.Color.DarkGreen)
        Dim sb5 As New SolidBrush(System.Drawing.Color.Black)

        Dim fo As New Font("ＭＳ 明朝", 56, FontStyle.Italic)
        Dim fo2 As New Font("ＭＳ ゴシック", 18, FontStyle.Italic)
        Dim fo3 As New Font("ＭＳ ゴシック", 10)

        Dim str As String
        str = "まず始めにメニューの[セッション処理]の[オラクルにログイン]からオラクルにログインして下さい"

        e.Graphics.DrawString("Index Viewer for Oracle", fo, sb2, 120, 250)
        e.Graphics.DrawString("by Ichiro Sample", fo2, sb4, 860, 800)
        e.Graphics.DrawString("ver 2006092500", fo2, sb4, 860, 840)
        e.Graphics.DrawString(str, fo3, sb5, 20, 900)
        sb2.Dispose()
        sb4.Dispose()
        sb5.Dispose()
        fo.Dispose()
        fo2.Dispose()
        fo3.Dispose()

    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' The parameter shadows any field named Title and replaces the window caption.
    ''' </summary>
    Public Sub SetTitle(ByVal Title As String)
        Text = Title
    End Sub

    Private Sub MenuItem13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim dataSource As String
        Dim curDir As String = Directory.GetCurrentDirectory()
        ' login.dat must contain three lines in the order written by the save handler: user,
        ' protected password in Base64, data source.
        Dim loginFile As String = curDir & "\login.dat"
        If Not File.Exists(loginFile) Then
            MsgBox("　ログイン用のファイルが存在しません   　", MsgBoxStyle.Critical, "警告")
            Exit Sub
        End If
        Dim passWd As String
        Dim sr As New StreamReader(loginFile, Encoding.Default)
        Dim userId As String = sr.ReadLine()
        passWd = sr.ReadLine()
        dataSource = sr.ReadLine()
        sr.Close()
        On Error GoTo L0
        ' The password is unprotected with CurrentUser scope, so only a file written under the
        ' same Windows account decodes; any failure goes to L0.
        passWd = Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(passWd), Nothing, DataProtectionScope.CurrentUser))
        ' An open session is closed first, because the connection string cannot be replaced while
        ' the connection is open.
        If loginFlg = 1 Then
            oleCn.Close()
            loginFlg = 0
        End If
        oleCn.ConnectionString = "Provider=OraOLEDB.Oracle.1;Persist Security Info=False;User ID=" & userId & ";Password=" & passWd & ";Data Source=" & dataSource & ";ChunkSize=5000"
        On Error GoTo L0
        oleCn.Open()
        On Error GoTo 0
        Panel1.Visible = False
        MsgBox("   オラクルにユーザ " & userId & " でログインしました。  ", MsgBoxStyle.OkOnly, "　ログイン")
        ' Session values and loginFlg are set only after Open has succeeded; a failure jumps to L0
        ' and leaves them unchanged.
        UserName = userId
        Password = passWd
        CnString = dataSource
        loginFlg = 1
        tCount = 0
        cCount = 0
        Text = Title & "          ログイン・ユーザー : " & UserName
        Exit Sub
L0:
        MessageBox.Show("Oracleにログオンできません。データを見直して下さい。", "ログオン不可")
    End Sub

    Private Sub MenuItem14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim curDir As String = Directory.GetCurrentDirectory()
        ' Saving requires an active session, because the user, password and data source come from
        ' the session values set at login.
        If loginFlg = 0 Then
            MsgBox("  オラクルにログインしていないのでファイルを作成できません  ", MsgBoxStyle.Critical, " 警告")
            Exit Sub
        End If
        Dim loginFile As String = curDir & "\login.dat"
        If File.Exists(loginFile) Then
            If MsgBox("　現在ログインファイルが存在します。書き換えますか？　　", MsgBoxStyle.OkCancel, "警告") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            ' An existing file is deleted only after confirmation, so OpenWrite then starts from
            ' an empty file.
            File.Delete(loginFile)
        End If
        Dim fs As FileStream = File.OpenWrite(loginFile)
        Dim sw As New StreamWriter(fs)
        sw.BaseStream.Seek(0, SeekOrigin.Begin)
        sw.WriteLine(UserName)
        ' The password is stored protected under CurrentUser scope and Base64-encoded, matching
        ' the decoding done at login.
        sw.WriteLine(Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(Password), Nothing, DataProtectionScope.CurrentUser)))
        sw.WriteLine(CnString)
        sw.Flush()
        sw.Close()
        fs.Close()
        MsgBox("  ログインファイルを作成しました。", MsgBoxStyle.OkOnly, "　ログインファイル")
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f3 As Form3 = New Form3()
    End Sub

End Class
