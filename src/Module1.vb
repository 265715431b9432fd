''' <summary>
''' Holds the state all forms share: the SQL texts, one connection with its current command and
''' reader, the login flag, and parallel arrays for tables and indexes. Table number t reaches
''' colName through iStart(t)..iEnd(t) and the index arrays through indStart(t)..indEnd(t). The
''' counts say how many slots are in use. Main fills SQL before running Form1.
''' </summary>
Module Module1

    Public SQL(15) As String
    Public oleCn As New System.Data.OleDb.OleDbConnection()
    Public oleCmd As System.Data.OleDb.OleDbCommand
    Public oleReader As System.Data.OleDb.OleDbDataReader

    Public loginFlg As Integer
    Public UserName, Password, CnString As String
    Public Title As String = "Index Viewer for Oracle"

    Public tCount, cCount, scValue, constCount As Integer
    Public indexCount1, indexCount2, indexCount3 As Integer
    Public WidthF2, HeiF2 As Integer

    '表示履歴
    Public Stack(1000) As String
    Public StackCount As Integer
    Public SelectTableName As String

    ''' <summary>
    ''' These are created once when the module is first used, and every form reaches the same two
    ''' instances.
    ''' </summary>
    Public child As New Form2()
    Public child2 As New Form3()

    'テーブル配列
    Public tabName() As String
    Public iStart(), iEnd(), indCount(), indStart(), indEnd(), chLeng() As Integer
    Public iTop(), iLeft(), iHei(), iWid() As Integer
    '索引配列
    Public indName(), indType(), unique(), tabSpace() As String
    Public indTop(), indLeft(), indHei(), indWid(), indCol(), indPkFlg(), indexSize() As Integer
    Public constName() As String
    Public colName() As String

    'Mono は再表示した MDI 子画面を前面に出さないので、一度背面に回してから前面に出す
    Sub ToFront(ByVal f As Form)
        ' BeginInvoke defers the reorder until the current handler has returned.
        f.BeginInvoke(New MethodInvoker(Sub()
                                            f.SendToBack()
                                            f.BringToFront()
                                        End Sub))
    End Sub

    Sub Main()
        Dim c As New Cl1()
        c.SQLSet()
        Application.Run(Form1)
    End Sub

End Module
