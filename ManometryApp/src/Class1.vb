Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography
Imports System.Net
Imports System.Web


''' <summary>
''' Gathers the application's shared helpers: Access queries through the shared connection
''' oleDbConnection1, fillers for tree, grid, combo and list controls, binary and text settings
''' files in the ini folder beside the executable, and the link to the measuring device. Bytes read
''' with the FT_ device functions go into shared buffers. The Dealwith and Explain methods then
''' parse them frame by frame and keep their place in the shared data_index between calls, so a
''' partial frame waits for more bytes. DatabasePath in read mode fills datacheck and
''' databasefullpath, LinkAccess uses them to open the connection, and every query or logging method
''' needs that open connection. Many methods report failures in a message box and return False,
''' Nothing or zero instead of throwing. Image conversion, character-width conversion, MD5 hashing
''' and SMS helpers complete the set.
''' </summary>
Public Class Class1

    Dim szTestString As String = ""
    ''' <summary>
    ''' Image kinds returned by GetImageFileForm; Other means the header matched no test and
    ''' FileError means the file does not exist.
    ''' </summary>
    Public Enum ImageForm
        BMP = 0          '0
        JPEG = 1
        GIF87 = 2
        GIF89 = 3
        PNG = 4
        TGA_Normal = 5
        TGA_RLE = 6
        PCX = 7
        TIFF = 8
        ICO = 9
        CUR = 10
        IFF = 11         '11
        ANI = 12
        Other = 13
        FileError = 14   '14
    End Enum

#Region "打开/关闭数据库表"

    '加载Access数据库用存储过程:
    Public Function LinkAccess() As Boolean
        ' Returns True only when the opened connection reports Open; on any exception the message
        ' box shows and the function ends without a Return, so it yields False.
        Try
            Dim b As Boolean = False
            ' datacheck and databasefullpath come from DatabasePath in read mode, so that must run
            ' first for this branch; otherwise strConnAccess must already hold a complete
            ' connection string.
            If datacheck Then
                strConnAccess = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & databasefullpath
                ' Each call replaces oleDbConnection1 with a new object, and every helper below
                ' that uses the shared connection picks up this one.
                oleDbConnection1 = New OleDbConnection(strConnAccess)
            Else
                oleDbConnection1 = New OleDbConnection(strConnAccess)
            End If

            oleDbConnection1.Open()
            If oleDbConnection1.State = ConnectionState.Open Then
                b = True
            End If

            Return b

        Catch ex As Exception
            MessageBox.Show("数据库连接错误！", "LinkAccess_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Function
    '读取记录集
    Public Function DataReader(ByVal cnn1 As OleDbConnection, ByVal strSql As String) As OleDbDataReader
        ' The returned reader stays open and occupies cnn1 until the caller closes it, as MakeTree
        ' does; on failure the message box shows and the result is Nothing.
        Try
            Dim cmd As New OleDbCommand() '创建命令对象
            cmd.Connection = cnn1
            cmd.CommandText = strSql
            Dim dr As OleDbDataReader   '使用数据读取器，速度比数据集快
            dr = cmd.ExecuteReader()
            Return dr
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DataReader_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '执行非查询操作
    Public Function DataExecuteNonQuery(ByVal cnn1 As OleDbConnection, ByVal strSql As String) As Integer
        ' On success returns the affected row count; on failure shows the message and falls
        ' through to the default 0, so 0 can mean either no rows or an error.
        Try
            Dim cmd As New OleDbCommand()   '创建命令对象
            cmd.Connection = cnn1
            cmd.CommandText = strSql
            Dim n As Integer = 0    '受影响的行数
            n = cmd.ExecuteNonQuery()   '使用该命令对象执行sql语句
            Return n
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "数据操作-错误", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    '写入事件日志
    Public Sub WriteEventlog(ByVal strModule As String, ByVal strSummary As String)
        ' OLE DB binds ? placeholders by position, not by name, so the three AddWithValue calls
        ' must stay in column order. There is no Try here: errors, including a closed connection,
        ' propagate to the caller.
        Dim cmd As New OleDbCommand("insert into Eventlog (事件发生时间,功能模块,事件摘要) values (?,?,?)", oleDbConnection1)
        ' The time column receives a short-date string from Format, so only the date part of
        ' Date.Now is stored.
        cmd.Parameters.AddWithValue("?", Format(Date.Now, "Short Date"))
        cmd.Parameters.AddWithValue("?", strModule)
        cmd.Parameters.AddWithValue("?", strSummary)
        cmd.ExecuteNonQuery()
    End Sub

#End Region

#Region "ImageArray;获取图像文件类型/次序"

    '生成树结构
    Public Sub MakeTree(ByVal TTreeView As TreeView)
        ' Builds one top-level node per distinct Year, each with 'PatientID-PatientName' children;
        ' node indexes assume TTreeView starts empty. Example: rows (2019,A), (2019,B), (2020,C)
        ' give node 0 '2019' with two children and node 1 '2020' with one.
        Try
            Dim iOrdinal(2) As Integer
            Dim i1 As Integer
            ' iZ2 holds the Year of the node currently being filled; 1000 is its value before any
            ' row is read.
            Dim iZ2 As Integer = 1000
            TTreeView.Update()
            ' Sorting by Year keeps each year's rows together, which the single-pass grouping
            ' below relies on.
            oleDbReader = DataReader(oleDbConnection1, "select PatientName,Year,PatientID from Patient order by Year asc")
            If oleDbReader.HasRows Then
                iOrdinal(0) = oleDbReader.GetOrdinal("PatientName")
                iOrdinal(1) = oleDbReader.GetOrdinal("Year")
                iOrdinal(2) = oleDbReader.GetOrdinal("PatientID")

                While oleDbReader.Read()
                    ' A changed Year opens a new top-level node at index i1 and then advances i1,
                    ' so i1 - 1 is the last year node.
                    If iZ2 <> CInt(oleDbReader.GetValue(iOrdinal(1)).ToString) Then
                        iZ2 = oleDbReader.GetValue(iOrdinal(1)).ToString
                        TTreeView.Nodes.Add(oleDbReader.GetValue(iOrdinal(1)).ToString())
                        TTreeView.Nodes(i1).Nodes.Add(oleDbReader.GetValue(iOrdinal(2)).ToString & "-" & oleDbReader.GetValue(iOrdinal(0)).ToString())
                        i1 += 1
                    Else
                        TTreeView.Nodes(i1 - 1).Nodes.Add(oleDbReader.GetValue(iOrdinal(2)).ToString & "-" & oleDbReader.GetValue(iOrdinal(0)).ToString())
                    End If
                End While
            End If
            ' Closing releases the shared connection for the next reader.
            oleDbReader.Close()
        Catch ex As Exception
            ' On error the reader is closed if still open, so the shared connection is not left
            ' busy.
            If oleDbReader IsNot Nothing AndAlso Not oleDbReader.IsClosed Then oleDbReader.Close()
            MessageBox.Show("初始化树结构失败！", "MakeTree_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region " DataView;信息初始化"

    '初始化表格信息
    Public Sub iniDataGridView(ByVal GridView As System.Windows.Forms.DataGridView, ByVal strSql As String, ByVal tableName As String)
        ' A fresh DataSet each call means Tables(0) is exactly the table just filled under
        ' tableName; the shared ds and oleDbAdp fields are replaced, so earlier references to them
        ' no longer follow the grid.
        Try
            ' An empty query only shows a message and leaves the grid's current data source in
            ' place.
            If strSql = "" Then  '判断查询语句是否为空
                MsgBox("查询语句出现异常")
            Else
                ds = New DataSet        '数据集，该对象中可以包含多个表table1，table2
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSql, oleDbConnection1) '数据适配器对象
                ' The adapter opens oleDbConnection1 itself if it is closed and closes it again
                ' afterwards; an already open connection is left open.
                oleDbAdp.Fill(ds, tableName)   '将数据适配器的结果填入到数据集的某个表中
                GridView.DataSource = ds.Tables(0)   '将表实例设置为datagrid的数据源
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniDataGridView_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '获取数据，实例化dataGrid
    Public Function getDataSet(ByVal strSql As String, ByVal tableName As String) As DataSet
        ' Returns the filled DataSet; an empty query or a failed Fill returns Nothing, so callers
        ' must check before using Tables.
        Try
            If strSql = "" Then  '判断查询语句是否为空
                MsgBox("查询语句出现异常")
                Exit Function
            Else
                ds = New DataSet
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSql, oleDbConnection1) '数据适配器对象
                oleDbAdp.Fill(ds, tableName)   '将数据适配器的结果填入到数据集的某个表中
                Return ds
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "getDataTable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region " Combobox;ListView;ColorSet初始化"

    '初始化下拉列表
    Public Sub iniCombobox(ByVal combobox As ComboBox, ByVal strSql As String, ByVal tableName As String, ByVal fieldName As String)
        ' Fills the combo from one column of the query result, with a blank first entry so the
        ' user can choose no value.
        Try
            If strSql = "" Then  '判断查询语句是否为空
                MsgBox("查询语句出现异常")
            Else
                ds = New DataSet        '数据集，该对象中可以包含多个表table1，table2
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSql, oleDbConnection1) '数据适配器对象
                oleDbAdp.Fill(ds, tableName)   '将数据适配器的结果填入到数据集的某个表中

                combobox.Items.Clear() '清空combobox
                ' Because of this blank entry, combo index i + 1 corresponds to result row i.
                combobox.Items.Add("")
                For i As Integer = 0 To (ds.Tables(0).Rows.Count - 1)
                    combobox.Items.Add(ds.Tables(0).Rows(i).Item(fieldName))
                Next

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniCombobox_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stripes the list by item order: items 0, 2, 4 get the light blue and items 1, 3, 5 white.
    ''' Call it again after items are added, removed or re-sorted.
    ''' </summary>
    Public Sub iniListview(ByVal LV As ListView)
        Dim b As Boolean = True
        For Each i As ListViewItem In LV.Items
            If b Then
                i.BackColor = Color.FromArgb(232, 245, 254)
                b = False
            Else
                i.BackColor = Color.FromArgb(255, 255, 255)
                b = True
            End If
        Next
    End Sub

    '设置反色
    Public Function SetColorAnti(ByVal clr As Color) As Color
        ' Returns the RGB complement, e.g. (232,245,254) becomes (23,10,1); alpha is not carried
        ' over, so the result is opaque.
        Dim c_r As Integer, c_g As Integer, c_b As Integer
        Dim c As Color = Color.FromArgb(0, 0, 0)
        ' Comparing with Nothing tests against the default empty Color; that input returns black.
        If clr <> Nothing Then
            c_r = 255 - clr.R
            c_g = 255 - clr.G
            c_b = 255 - clr.B
            c = Color.FromArgb(c_r, c_g, c_b)
        End If
        Return c
    End Function

#End Region

#Region "General"
    ''' <summary>
    ''' Rounds d_value to h decimal places by scaling, storing in an Integer and scaling back; the
    ''' Integer conversion rounds to nearest with ties to even. Example: 3.14159 with h = 2 gives
    ''' 314.159, stored as 314, returned as 3.14. A scaled value beyond the Integer range throws
    ''' OverflowException.
    ''' </summary>
    Public Function ConvertToCsng_Point(ByVal d_value As Single, ByVal h As Integer) As Single

        Dim i_value As Integer

        Dim result As Single = 0.000001
        i_value = d_value * (10 ^ h)
        result = i_value / (10 ^ h)
        Return result


    End Function

    ''' <summary>
    ''' Maps the VarType of v to a type name; any type without a Case here, such as Date or Object,
    ''' yields an empty string.
    ''' </summary>
    Public Function GetData_Type(ByVal v As Object) As String

        Dim d_type As String = ""

        Select Case VarType(v)
            Case VariantType.Boolean
                d_type = "Boolean"
            Case VariantType.Byte
                d_type = "Byte"
            Case VariantType.Char
                d_type = "Char"
            Case VariantType.Currency
                d_type = "Currency"
            Case VariantType.DataObject
                d_type = "DataObject"
            Case VariantType.Decimal
                d_type = "Decimal"
            Case VariantType.Double
                d_type = "Double"
            Case VariantType.Integer
                d_type = "Integer"
            Case VariantType.Empty
                d_type = "Empty"
            Case VariantType.Error
                d_type = "Error"
            Case VariantType.Long
                d_type = "Long"
            Case VariantType.Short
                d_type = "Short"
            Case VariantType.String
                d_type = "String"
            Case VariantType.Single
                d_type = "Single"
        End Select

        Return d_type
    End Function

#End Region

#Region " XPaint "

    ''' <summary>
    ''' Fills the polygon through point_array in order, closing it back to the first point.
    ''' </summary>
    Public Sub Pic_FillPolygon(ByVal g As Graphics, ByVal point_array As Point(), ByVal brush_color As System.Drawing.Brush)
        g.FillPolygon(brush_color, point_array)
    End Sub

#End Region

#Region " OpenSystemSetUpini "

    ''' <summary>
    ''' Restores hard-coded appearance defaults into the same shared fields LoadClrSetup reads,
    ''' including the Bold channel-number font that a loaded file cannot keep.
    ''' </summary>
    Public Sub ReCreateSystemColorSet()
        ' Eight channel colors, indexes 0 to 7, matching the eight colors LoadClrSetup reads.
        channelClr(0) = Color.Blue
        channelClr(1) = Color.Maroon
        channelClr(2) = Color.Green
        channelClr(3) = Color.Indigo
        channelClr(4) = Color.Magenta
        channelClr(5) = Color.MidnightBlue
        channelClr(6) = Color.DarkOrange
        channelClr(7) = Color.BlueViolet
        channelNumber.fColor = Color.Black
        channelNumber.fFont = New Font("Times New Roman", 15, FontStyle.Bold)

        channelDynamic.fColor = Color.Crimson
        channelDynamic.fFont = New Font("Times New Roman", 12, FontStyle.Regular)

        channelCatheter.fColor = Color.SeaGreen
        channelCatheter.fFont = New Font("Times New Roman", 12, FontStyle.Regular)

        channelTime.fColor = Color.Blue
        channelTime.fFont = New Font("Times New Roman", 20, FontStyle.Regular)

        channelMarkNum.fColor = Color.Blue
        channelMarkNum.fFont = New Font("Times New Roman", 8, FontStyle.Regular)

        channelLine = Color.SkyBlue
        channel20line = Color.SkyBlue

        channelTimeK.fColor = Color.Black
        channelTimeK.fFont = New Font("Times New Roman", 8, FontStyle.Regular)

        channelBack = Color.White
    End Sub

    ''' <summary>
    ''' Reads length-prefixed strings in fixed order: a version header, then tagged sections for
    ''' wave colors, background, fonts, line colors, the time font and pen width, and an optional
    ''' trailing auto-number flag. Returns False on a missing file, wrong header, wrong tag or read
    ''' error; fields are assigned as they are read, so a failure partway leaves earlier sections
    ''' already applied.
    ''' </summary>
    Public Function LoadClrSetup() As Boolean
        Dim binaryReader As System.IO.BinaryReader = Nothing
        Try
            If File.Exists(Application.StartupPath & "\ini\SystemClrSetup.clr") Then
                binaryReader = New System.IO.BinaryReader(File.Open(Application.StartupPath & "\ini\SystemClrSetup.clr", FileMode.Open))
                Dim szTest As String = binaryReader.ReadString
                Dim index As Integer
                ' A different version header stops the load before any shared field is touched.
                If szTest <> "General version 1.0.0" Then binaryReader.Close() : Return False
                szTest = binaryReader.ReadString
                If szTest = "wave color information" Then
                    ' Colors are stored by name and rebuilt with Color.FromName, so only named
                    ' colors round-trip.
                    For index = 0 To 7
                        channelClr(index) = Color.FromName(binaryReader.ReadString)
                    Next index
                Else
                    Return False
                End If

                szTest = binaryReader.ReadString
                If szTest = "background color information" Then
                    channelBack = Color.FromName(binaryReader.ReadString)
                Else
                    Return False
                End If
                szTest = binaryReader.ReadString
                If szTest = "font information" Then

                    channelNumber.fColor = Color.FromName(binaryReader.ReadString)
                    Dim strName As String = binaryReader.ReadString
                    Dim nSize As Integer = binaryReader.ReadInt32
                    ' The font style is not stored in the file, so every loaded font is Regular at
                    ' nSize points.
                    channelNumber.fFont = New Font(strName, nSize)

                    channelDynamic.fColor = Color.FromName(binaryReader.ReadString)
                    strName = binaryReader.ReadString
                    nSize = binaryReader.ReadInt32
                    channelDynamic.fFont = New Font(strName, nSize)

                    channelCatheter.fColor = Color.FromName(binaryReader.ReadString)
                    strName = binaryReader.ReadString
                    nSize = binaryReader.ReadInt32
                    channelCatheter.fFont = New Font(strName, nSize)

                    channelTime.fColor = Color.FromName(binaryReader.ReadString)
                    strName = binaryReader.ReadString
                    nSize = binaryReader.ReadInt32
                    channelTime.fFont = New Font(strName, nSize)

                    channelMarkNum.fColor = Color.FromName(binaryReader.ReadString)
                    strName = binaryReader.ReadString
                    nSize = binaryReader.ReadInt32
                    channelMarkNum.fFont = New Font(strName, nSize)
                Else
                    Return False
                End If
                szTest = binaryReader.ReadString
                If szTest = "color line information" Then
                    channelLine = Color.FromName(binaryReader.ReadString)
                    channel20line = Color.FromName(binaryReader.ReadString)
                Else
                    Return False
                End If

                szTest = binaryReader.ReadString
                ' Same tag text as the earlier font section, but here it introduces only the
                ' time-axis font.
                If szTest = "font information" Then
                    channelTimeK.fColor = Color.FromName(binaryReader.ReadString)
                    Dim strName As String = binaryReader.ReadString
                    Dim nSize As Integer = binaryReader.ReadInt32
                    channelTimeK.fFont = New Font(strName, nSize)
                Else
                    Return False
                End If

                szTest = binaryReader.ReadString
                If szTest = "pen width" Then
                    pen_size = binaryReader.ReadInt32
                Else
                    Return False
                End If
                ' PeekChar returns -1 at end of stream, so files without the auto-number section
                ' still load and bAutoPatientNo keeps its current value.
                If binaryReader.PeekChar > -1 Then
                    szTest = binaryReader.ReadString
                    If szTest = "auto patient no" Then
                        bAutoPatientNo = binaryReader.ReadBoolean
                    End If
                End If

                binaryReader.Close()
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        Finally
            ' Runs on every exit path, including the early Return False branches, so the file
            ' handle is released; closing an already closed reader has no further effect.
            If binaryReader IsNot Nothing Then binaryReader.Close()
        End Try
    End Function

#End Region

#Region "Load/Save/Initialize Parameter"

#Region "<Biofeed>"


    ''' <summary>
    ''' Expects the header string and then eight records of nine Int32 values each, 36 bytes per
    ''' record and 288 in all, read in the field order below. A short file throws, is caught and
    ''' returns False, with the records read so far already applied.
    ''' </summary>
    Public Function LoadBioParameter() As Boolean
        Dim binaryReader As BinaryReader = Nothing
        Try


            If File.Exists(Application.StartupPath & "\ini\Bioproject001.b") Then
                ' OpenOrCreate cannot create a file here because existence was checked just
                ' before; the shared Bio_Project array must have at least eight elements.
                binaryReader = New BinaryReader(File.Open(Application.StartupPath & "\ini\Bioproject001.b", FileMode.OpenOrCreate))
                Dim szTest As String = binaryReader.ReadString
                If szTest = "Biofeedback version 1.0.0" Then
                    Dim i As Integer
                    For i = 0 To 7
                        Bio_Project(i).fu_Max = binaryReader.ReadInt32
                        Bio_Project(i).fu_Min = binaryReader.ReadInt32
                        Bio_Project(i).k_Max = binaryReader.ReadInt32 ' K振幅最大值
                        Bio_Project(i).k_Min = binaryReader.ReadInt32 ' K最小值
                        Bio_Project(i).Time_Max = binaryReader.ReadInt32  '压缩时间最大值
                        Bio_Project(i).Time_Min = binaryReader.ReadInt32  '压缩时间最小值
                        Bio_Project(i).Trains_Total = binaryReader.ReadInt32  '单次范式
                        Bio_Project(i).Time_Relax = binaryReader.ReadInt32  '放松时间
                        Bio_Project(i).Time_Pause = binaryReader.ReadInt32  '暂停时间
                    Next
                Else
                    Return False
                End If
                binaryReader.Close()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            If binaryReader IsNot Nothing Then binaryReader.Close()
        End Try

    End Function

    ''' <summary>
    ''' Fills all eight Bio_Project entries with defaults; the pairs 0 and 4, 1 and 5, 2 and 6, 3
    ''' and 7 differ only in fu_Max, k_Max or Time_Max. Entries 2 and 6 have both k values 0,
    ''' entries 3 and 7 both fu values 0, and every entry has 20 trains, relax 45 and pause 3.
    ''' </summary>
    Public Sub InitializationBioParameter()
        Bio_Project(0).fu_Max = 30
        Bio_Project(0).fu_Min = 10
        Bio_Project(0).k_Max = 10
        Bio_Project(0).k_Min = 0
        Bio_Project(0).Time_Max = 12
        Bio_Project(0).Time_Min = 5
        Bio_Project(0).Trains_Total = 20
        Bio_Project(0).Time_Relax = 45
        Bio_Project(0).Time_Pause = 3

        Bio_Project(4).fu_Max = 25
        Bio_Project(4).fu_Min = 10
        Bio_Project(4).k_Max = 10
        Bio_Project(4).k_Min = 0
        Bio_Project(4).Time_Max = 10
        Bio_Project(4).Time_Min = 5
        Bio_Project(4).Trains_Total = 20
        Bio_Project(4).Time_Relax = 45
        Bio_Project(4).Time_Pause = 3

        Bio_Project(1).fu_Max = 30
        Bio_Project(1).fu_Min = 10
        Bio_Project(1).k_Max = 50
        Bio_Project(1).k_Min = 10
        Bio_Project(1).Time_Max = 20
        Bio_Project(1).Time_Min = 5
        Bio_Project(1).Trains_Total = 20
        Bio_Project(1).Time_Relax = 45
        Bio_Project(1).Time_Pause = 3

        Bio_Project(5).fu_Max = 30
        Bio_Project(5).fu_Min = 10
        Bio_Project(5).k_Max = 40
        Bio_Project(5).k_Min = 10
        Bio_Project(5).Time_Max = 18
        Bio_Project(5).Time_Min = 5
        Bio_Project(5).Trains_Total = 20
        Bio_Project(5).Time_Relax = 45
        Bio_Project(5).Time_Pause = 3

        Bio_Project(2).fu_Max = 50
        Bio_Project(2).fu_Min = 10
        Bio_Project(2).k_Max = 0
        Bio_Project(2).k_Min = 0
        Bio_Project(2).Time_Max = 20
        Bio_Project(2).Time_Min = 5
        Bio_Project(2).Trains_Total = 20
        Bio_Project(2).Time_Relax = 45
        Bio_Project(2).Time_Pause = 3

        Bio_Project(6).fu_Max = 40
        Bio_Project(6).fu_Min = 10
        Bio_Project(6).k_Max = 0
        Bio_Project(6).k_Min = 0
        Bio_Project(6).Time_Max = 18
        Bio_Project(6).Time_Min = 5
        Bio_Project(6).Trains_Total = 20
        Bio_Project(6).Time_Relax = 45
        Bio_Project(6).Time_Pause = 3

        Bio_Project(3).fu_Max = 0
        Bio_Project(3).fu_Min = 0
        Bio_Project(3).k_Max = 10
        Bio_Project(3).k_Min = 0
        Bio_Project(3).Time_Max = 15
        Bio_Project(3).Time_Min = 5
        Bio_Project(3).Trains_Total = 20
        Bio_Project(3).Time_Relax = 45
        Bio_Project(3).Time_Pause = 3

        Bio_Project(7).fu_Max = 0
        Bio_Project(7).fu_Min = 0
        Bio_Project(7).k_Max = 10
        Bio_Project(7).k_Min = 0
        Bio_Project(7).Time_Max = 12
        Bio_Project(7).Time_Min = 5
        Bio_Project(7).Trains_Total = 20
        Bio_Project(7).Time_Relax = 45
        Bio_Project(7).Time_Pause = 3

    End Sub


#End Region

#Region "<Ano>"
    ''' <summary>
    ''' The file has no header: three records, each four Booleans of one byte then three Int32
    ''' values, so 16 bytes per record and 48 in all. The squeeze count comes before the strain
    ''' count, and this read order is the file format.
    ''' </summary>
    Public Function LoadAnoParameter() As Boolean
        Dim binaryReader As BinaryReader = Nothing
        Try
            If File.Exists(Application.StartupPath & "\ini\ano_daohang.a") Then
                binaryReader = New BinaryReader(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))

                Dim i As Integer
                For i = 0 To 2
                    ANO_Daohang(i).TrainStrain = binaryReader.ReadBoolean
                    ANO_Daohang(i).TrainSquezze = binaryReader.ReadBoolean
                    ANO_Daohang(i).TrainRAIR = binaryReader.ReadBoolean
                    ANO_Daohang(i).TrainSession = binaryReader.ReadBoolean
                    ANO_Daohang(i).Train_SquezzeCount = binaryReader.ReadInt32
                    ANO_Daohang(i).Train_StrainCount = binaryReader.ReadInt32
                    ANO_Daohang(i).Train_RelaxTime = binaryReader.ReadInt32
                Next
                binaryReader.Close()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            If binaryReader IsNot Nothing Then binaryReader.Close()
        End Try

    End Function

    ''' <summary>
    ''' Defaults for all three ANO_Daohang entries: every training step enabled, 10 squeezes, 10
    ''' strains and relax time 20.
    ''' </summary>
    Public Sub InitializationAnoParameter()
        Dim i As Integer
        For i = 0 To 2
            ANO_Daohang(i).TrainStrain = True
            ANO_Daohang(i).TrainSquezze = True
            ANO_Daohang(i).TrainRAIR = True
            ANO_Daohang(i).TrainSession = True
            ANO_Daohang(i).Train_SquezzeCount = 10
            ANO_Daohang(i).Train_StrainCount = 10
            ANO_Daohang(i).Train_RelaxTime = 20
        Next
    End Sub

#End Region

#Region "<Eso>"

    ''' <summary>
    ''' File layout, 135 bytes in this order: bLES, LES_type, 8 LES channel flags, 8 LES counts, 8
    ''' LES-only flags, 8 LES-only counts, bMano, Mano_wetNum, bUES, UES_type, 8 UES flags, 8 UES
    ''' counts; Booleans take one byte and Int32 values four.
    ''' </summary>
    Public Function LoadEsoParameter() As Boolean
        Dim binaryReader As BinaryReader = Nothing
        Try

            ' The arrays are sized to eight before the file check, so callers can index 0 to 7
            ' even when the file is missing; ReDim Preserve keeps any values already there.
            ReDim Preserve EsoProject_Flow.LES_channels(0 To 7)
            ReDim Preserve EsoProject_Flow.LES_wetNum(0 To 7)
            ReDim Preserve EsoProject_Flow.UES_channels(0 To 7)
            ReDim Preserve EsoProject_Flow.UES_wetNum(0 To 7)

            ReDim Preserve EsoProject_Flow.LES_Onlychannels(0 To 7)
            ReDim Preserve EsoProject_Flow.LES_OnlyNum(0 To 7)


            ' A missing file returns False after the resize and leaves the scalar fields as they
            ' were.
            If File.Exists(Application.StartupPath & "\ini\EsoProject001.e") Then
                binaryReader = New BinaryReader(File.Open(Application.StartupPath & "\ini\EsoProject001.e", FileMode.OpenOrCreate))
                Dim i As Integer
                EsoProject_Flow.bLES = binaryReader.ReadBoolean  '有创食管
                EsoProject_Flow.LES_type = binaryReader.ReadInt32
                For i = 0 To 7
                    EsoProject_Flow.LES_channels(i) = binaryReader.ReadBoolean
                Next
                For i = 0 To 7
                    EsoProject_Flow.LES_wetNum(i) = binaryReader.ReadInt32
                Next

                For i = 0 To 7
                    EsoProject_Flow.LES_Onlychannels(i) = binaryReader.ReadBoolean
                Next
                For i = 0 To 7
                    EsoProject_Flow.LES_OnlyNum(i) = binaryReader.ReadInt32
                Next
                EsoProject_Flow.bMano = binaryReader.ReadBoolean
                EsoProject_Flow.Mano_wetNum = binaryReader.ReadInt32
                EsoProject_Flow.bUES = binaryReader.ReadBoolean

                EsoProject_Flow.UES_type = binaryReader.ReadInt32

                For i = 0 To 7
                    EsoProject_Flow.UES_channels(i) = binaryReader.ReadBoolean
                Next
                For i = 0 To 7
                    EsoProject_Flow.UES_wetNum(i) = binaryReader.ReadInt32
                Next
                binaryReader.Close()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            If binaryReader IsNot Nothing Then binaryReader.Close()
        End Try

    End Function

    ''' <summary>
    ''' Defaults: LES on channels 1, 3, 5 and 7 with count 2, LES-only on channel 5 with count 3,
    ''' UES on channels 2 and 5 with count 5. Counts of disabled channels are not written, so they
    ''' keep earlier values, or 0 if the arrays were just created.
    ''' </summary>
    Public Sub InitializationEsoParameter()

        ReDim Preserve EsoProject_Flow.LES_channels(0 To 7)
        ReDim Preserve EsoProject_Flow.LES_wetNum(0 To 7)
        ReDim Preserve EsoProject_Flow.UES_channels(0 To 7)
        ReDim Preserve EsoProject_Flow.UES_wetNum(0 To 7)

        ReDim Preserve EsoProject_Flow.LES_Onlychannels(0 To 7)
        ReDim Preserve EsoProject_Flow.LES_OnlyNum(0 To 7)

        EsoProject_Flow.bLES = True  '有创食管
        EsoProject_Flow.LES_type = 2
        EsoProject_Flow.LES_channels(1) = True
        EsoProject_Flow.LES_channels(3) = True
        EsoProject_Flow.LES_channels(5) = True
        EsoProject_Flow.LES_channels(7) = True
        EsoProject_Flow.LES_channels(0) = False
        EsoProject_Flow.LES_channels(2) = False
        EsoProject_Flow.LES_channels(4) = False
        EsoProject_Flow.LES_channels(6) = False

        EsoProject_Flow.LES_wetNum(1) = 2
        EsoProject_Flow.LES_wetNum(3) = 2
        EsoProject_Flow.LES_wetNum(5) = 2
        EsoProject_Flow.LES_wetNum(7) = 2

        EsoProject_Flow.LES_Onlychannels(5) = True
        EsoProject_Flow.LES_Onlychannels(0) = False
        EsoProject_Flow.LES_Onlychannels(1) = False
        EsoProject_Flow.LES_Onlychannels(2) = False
        EsoProject_Flow.LES_Onlychannels(3) = False
        EsoProject_Flow.LES_Onlychannels(4) = False
        EsoProject_Flow.LES_Onlychannels(6) = False
        EsoProject_Flow.LES_Onlychannels(7) = False

        EsoProject_Flow.LES_OnlyNum(5) = 3


        EsoProject_Flow.bMano = True
        EsoProject_Flow.Mano_wetNum = 10
        EsoProject_Flow.bUES = True
        EsoProject_Flow.UES_type = 2

        EsoProject_Flow.UES_channels(2) = True
        EsoProject_Flow.UES_channels(5) = True
        EsoProject_Flow.UES_channels(0) = False
        EsoProject_Flow.UES_channels(1) = False
        EsoProject_Flow.UES_channels(3) = False
        EsoProject_Flow.UES_channels(4) = False
        EsoProject_Flow.UES_channels(6) = False
        EsoProject_Flow.UES_channels(7) = False

        EsoProject_Flow.UES_wetNum(2) = 5
        EsoProject_Flow.UES_wetNum(5) = 5
    End Sub

#End Region

#End Region

#Region "<转换照片格式>"
    ''' <summary>
    ''' Loads the file into a Bitmap and makes a full-size thumbnail copy, so the returned image
    ''' does not depend on the file stream; the bitmap and stream are then released and the source
    ''' file can be deleted. The caller owns the returned Image and must Dispose it.
    ''' </summary>
    Public Function ReturnPhoto(ByVal bmpFileName As String) As Image
        Dim filestream As FileStream = File.OpenRead(bmpFileName)
        Dim bitmap As New Bitmap(filestream)
        Dim image As Image = bitmap
        Dim smallerImage As Image = image.GetThumbnailImage(bitmap.Width, bitmap.Height, Nothing, IntPtr.Zero)
        Dim g As Graphics = Graphics.FromImage(smallerImage)
        g.DrawImage(smallerImage, 0, 0, smallerImage.Width, smallerImage.Height)
        g.Dispose()
        bitmap.Dispose()
        filestream.Close()
        Return smallerImage
    End Function

    ''' <summary>
    ''' Deletes the source bitmap only after the JPEG is saved, so a failed conversion keeps the
    ''' original; an existing JPEG of the same name is replaced.
    ''' </summary>
    Private Function BMPToJPG(ByVal bmpFileName As String, ByVal jpgFileName As String) As Boolean
        Try
            Dim img As Image = ReturnPhoto(bmpFileName)
            If File.Exists(jpgFileName) Then File.Delete(jpgFileName)
            img.Save(jpgFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            img.Dispose()
            If File.Exists(bmpFileName) Then File.Delete(bmpFileName)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "BMPToJPG_Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts every .bmp below strDirect, recursing into subfolders. The extension test is
    ''' case-sensitive, so '.BMP' files are skipped. Example: 'x.bmp' drops its last three
    ''' characters and becomes 'x.jpg'. A nonexistent folder throws from GetFiles; per-file
    ''' conversion errors are shown and the loop continues.
    ''' </summary>
    Public Sub TransFiles(ByVal strDirect As String)
        If strDirect Is Nothing Then Return
        Dim fmdirect As New DirectoryInfo(strDirect)
        Dim FileItem As FileInfo
        Dim DirectItem As DirectoryInfo
        Dim NewFilePath As String
        For Each FileItem In fmdirect.GetFiles()
            If FileItem.FullName.EndsWith(".bmp") Then
                NewFilePath = FileItem.FullName.Substring(0, FileItem.FullName.Length - 3)
                NewFilePath &= "jpg"
                BMPToJPG(FileItem.FullName, NewFilePath)
            End If
        Next

        ' Subfolders are handled after this folder's own files, depth first.
        For Each DirectItem In fmdirect.GetDirectories()
            Call TransFiles(DirectItem.FullName)
        Next

    End Sub

#End Region


#Region "<中英字符转换>"
    ''' <summary>
    ''' Example: 'A' (65) becomes 65313 and '1' (49) becomes 65297; characters at 127 or above, such
    ''' as Chinese text, pass unchanged. Shared, so it needs no instance; a Nothing input throws.
    ''' </summary>
    Public Shared Function ToSBC(ByVal input As String) As String
        '半角转全角：
        Dim array As Char() = input.ToCharArray()
        For i As Integer = 0 To array.Length - 1
            If array(i) = " "c Then
                '全角空格的值，它没有遵从与ASCII的相对偏移，必须单独处理
                array(i) = ChrW(12288)
            Else
                '对于半角的ASCII都是小于127的，除空格外其它所有符号全角化时都要加65248
                If AscW(array(i)) < 127 Then
                    array(i) = ChrW(AscW(array(i)) + 65248)
                End If
            End If
        Next

        Return New String(array)
    End Function

    ''' <summary>
    ''' Reverses ToSBC for 12288 and for the range 65281 to 65374, e.g. 65313 returns to 'A' (65);
    ''' anything outside is copied as is.
    ''' </summary>
    Public Shared Function ToDBC(ByVal input As String) As String
        '全角转半角的原理：除了空格外全角的都要-65248
        Dim array As Char() = input.ToCharArray()
        For i As Integer = 0 To array.Length - 1
            '全角空格为12288，半角空格为32
            If AscW(array(i)) = 12288 Then
                array(i) = " "c
            Else
                '其他字符半角(33-126)与全角(65281-65374)的对应关系是：均相差65248
                If AscW(array(i)) > 65280 AndAlso AscW(array(i)) < 65375 Then
                    array(i) = ChrW(AscW(array(i)) - 65248)
                End If
            End If
        Next

        Return New String(array)
    End Function
#End Region

#Region " *******************更改设置记录*******************"

    ''' <summary>
    ''' Read mode parses the first line of the fixed HVersionini file into iVersion; write mode
    ''' replaces the file with iVersion as its only line. A missing file in read mode prompts and
    ''' returns False; an empty or non-numeric first line throws inside Try and is reported through
    ''' the outer message box.
    ''' </summary>
    Public Function MedHardVersion(ByVal isRead As Boolean, ByRef iVersion As Integer) As Boolean
        Try

            Dim _filepath As String = Application.StartupPath & "\ini\HVersionini"
            If isRead Then
                If File.Exists(_filepath) Then
                    Dim reader As StreamReader = File.OpenText(_filepath)
                    Try
                        ' The inner Finally closes the reader even when CInt fails, before the
                        ' outer Catch runs.
                        iVersion = CInt(reader.ReadLine.ToString)
                    Finally
                        reader.Close()
                    End Try
                    Return True
                Else

                    MsgBox("未发现硬件版本选项，请配置!")
                    Return False

                End If
            Else
                If File.Exists(_filepath) Then
                    File.Delete(_filepath)
                End If
                Dim writer As StreamWriter = File.CreateText(_filepath)
                writer.WriteLine(iVersion.ToString)
                writer.Close()
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MedHardVersionError", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' _filepath means different things by mode: in read mode it is the file to read, in write mode
    ''' it is the database path written as the second line of the fixed databasepath.ini. The first
    ''' line is the datacheck flag as 'True' or 'False' and the second is databasefullpath, both
    ''' used by LinkAccess. A missing file in read mode falls through the empty Else and returns
    ''' False.
    ''' </summary>
    Public Function DatabasePath(ByVal IsRead As Boolean, ByVal _filepath As String, ByVal checkflag As Boolean) As Boolean
        Try
            If IsRead Then
                If File.Exists(_filepath) Then
                    Dim reader As StreamReader = File.OpenText(_filepath)
                    Try
                        Dim strurl As String = reader.ReadLine.ToString
                        ' Any text other than exactly 'True' or 'False' leaves datacheck
                        ' unchanged.
                        If strurl = "True" Then
                            datacheck = True
                        ElseIf strurl = "False" Then
                            datacheck = False
                        End If
                        databasefullpath = reader.ReadLine.ToString
                    Finally
                        reader.Close()
                    End Try
                    Return True
                Else
                End If

            Else
                Dim _filepath2 As String = Application.StartupPath & "\ini\databasepath.ini"
                If File.Exists(_filepath2) Then
                    File.Delete(_filepath2)
                End If

                Dim writer As StreamWriter = File.CreateText(_filepath2)
                ' Boolean.ToString writes 'True' or 'False', the exact texts the read branch
                ' tests.
                writer.WriteLine(checkflag.ToString)
                writer.WriteLine(_filepath) '写入文本
                writer.Close()
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    '标定记录
    Public Function CALJIAO(ByVal IsRead As Boolean) As Boolean
        ' Keeps the two calibration values as the first and second lines of the fixed CALJIAO.ini.
        ' With fewer than two lines ReadLine returns Nothing and calling ToString on it throws,
        ' which ends in the message box and False.
        Try
            Dim _filepath As String = Application.StartupPath & "\ini\CALJIAO.ini"
            If IsRead Then
                If File.Exists(_filepath) Then
                    Dim reader As StreamReader = File.OpenText(_filepath)
                    Try
                        CaljiaoNumber1 = reader.ReadLine.ToString
                        CaljiaoNumber2 = reader.ReadLine.ToString
                    Finally
                        reader.Close()
                    End Try
                    Return True
                Else
                    Return False
                End If
            Else
                If File.Exists(_filepath) Then
                    File.Delete(_filepath)
                End If
                Dim writer As StreamWriter = File.CreateText(_filepath)
                writer.WriteLine(CaljiaoNumber1)
                writer.WriteLine(CaljiaoNumber2) '写入文本
                writer.Close()
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "CALJIAO")
            Return False
        End Try

    End Function

    '生物检测

    Public Function BioParameterFct(ByVal bflag As Boolean, ByVal szTrainFileName As String)
        ' Declared without a return type, so the Boolean results come back as Object. Read mode
        ' parses three integer lines into iniRp, iniSp and iniTrainTime; write mode rewrites them
        ' in that same order, which is the file format.
        Try
            '生物反馈
            Dim _filepath As String = szTrainFileName
            If bflag Then
                If File.Exists(_filepath) = False Then
                    MsgBox("生物反馈初始化文件不存在，请点击<默认值>按钮或输入初始化值")
                    Return False
                Else
                    Dim reader As StreamReader = File.OpenText(_filepath)
                    Try
                        BParameter.iniRp = CInt(reader.ReadLine)
                        BParameter.iniSp = CInt(reader.ReadLine)
                        BParameter.iniTrainTime = CInt(reader.ReadLine)
                    Finally
                        reader.Close()
                    End Try
                    Return True
                End If
            Else
                If File.Exists(_filepath) Then
                    File.Delete(_filepath)
                End If
                Dim writer As StreamWriter = File.CreateText(_filepath)
                writer.WriteLine(BParameter.iniRp.ToString)
                writer.WriteLine(BParameter.iniSp.ToString)
                writer.WriteLine(BParameter.iniTrainTime.ToString)
                writer.Close()
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Twelve lines in fixed order: Rp min and max, Sp min and max, train time min and max, train
    ''' count, relax time, a Single, the 'True'/'False' flag, a text ID and the operation type; read
    ''' and write must keep this order. Like BioParameterFct it returns Object.
    ''' </summary>
    Public Function BioParameterFct2(ByVal bflag As Boolean, ByVal szFileName As String)
        Try
            Dim _filepath As String = szFileName
            If bflag Then
                If File.Exists(_filepath) = False Then
                    MsgBox("生物反馈阈值设置文件不存在")
                    Return False
                Else
                    Dim reader As StreamReader = File.OpenText(_filepath)
                    Try
                        BParameter.Rp.fmin = CInt(reader.ReadLine)
                        BParameter.Rp.fmax = CInt(reader.ReadLine)
                        BParameter.Sp.fmin = CInt(reader.ReadLine)
                        BParameter.Sp.fmax = CInt(reader.ReadLine)
                        BParameter.iTrainTime.fmin = CInt(reader.ReadLine)
                        BParameter.iTrainTime.fmax = CInt(reader.ReadLine)
                        BParameter.iTrainCount = CInt(reader.ReadLine)
                        BParameter.iRelaxTime = CInt(reader.ReadLine)
                        ' Single.ToString and CSng both follow the current culture, so the value
                        ' round-trips only under the same decimal separator.
                        BParameter.fmidRelaxTime = CSng(reader.ReadLine)
                        ' Only the exact text 'True' sets bPType; any other line clears it.
                        If reader.ReadLine.ToString = "True" Then BParameter.bPType = True Else BParameter.bPType = False
                        BParameter.CartoonIDString = reader.ReadLine.ToString
                        BParameter.iOperationType = CInt(reader.ReadLine)
                    Catch ex As Exception
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "BioParameterFct2_Error")
                        Return False
                    Finally
                        reader.Close()
                    End Try

                    Return True
                End If

            Else
                If File.Exists(_filepath) Then
                    File.Delete(_filepath)
                End If
                Dim writer As StreamWriter = File.CreateText(_filepath)
                Try
                    writer.WriteLine(BParameter.Rp.fmin.ToString)
                    writer.WriteLine(BParameter.Rp.fmax.ToString)
                    writer.WriteLine(BParameter.Sp.fmin.ToString)
                    writer.WriteLine(BParameter.Sp.fmax.ToString)
                    writer.WriteLine(BParameter.iTrainTime.fmin.ToString)
                    writer.WriteLine(BParameter.iTrainTime.fmax.ToString)
                    writer.WriteLine(BParameter.iTrainCount.ToString)
                    writer.WriteLine(BParameter.iRelaxTime.ToString)
                    writer.WriteLine(BParameter.fmidRelaxTime.ToString)
                    writer.WriteLine(BParameter.bPType.ToString)
                    writer.WriteLine(BParameter.CartoonIDString)
                    writer.WriteLine(BParameter.iOperationType.ToString)
                Catch ex As Exception
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "BioParameterFct2_Error")
                    Return False
                Finally
                    writer.Close()
                End Try
                Return True
            End If

        Catch ex As Exception

            Return False
        End Try

    End Function

#End Region


#Region "<已测试>2010-10-12"

    '频率转换为时间格式
    Public Function ConvertToTimeString(ByVal lValue As Integer, ByVal fz As Integer) As String
        ' Turns a sample count into hh:mm:ss by first dividing by fz, the samples per second.
        ' Example: 7384 at fz = 2 is 3692 seconds, i.e. 1 hour, 1 minute and 32 seconds, so
        ' '01:01:32'. Hours of 100 or more print with three digits; fz = 0 throws
        ' DivideByZeroException.
        Dim sHour As Integer
        Dim sMine As Integer
        Dim sSecond As Integer
        Dim result As String = ""
        lValue \= fz

        sHour = lValue \ 3600
        If sHour > 9 Then
            result = sHour.ToString
        Else
            result = "0" + sHour.ToString
        End If

        sMine = (lValue - sHour * 3600) \ 60
        If sMine > 9 Then
            result &= ":" + sMine.ToString
        Else
            result &= ":0" + sMine.ToString
        End If

        sSecond = lValue Mod 60
        If sSecond > 9 Then
            result &= ":" + sSecond.ToString
        Else
            result &= ":0" + sSecond.ToString
        End If
        Return result

    End Function

    Public Sub GetSolidPressureData(ByRef data() As Integer, ByRef datalength As Long, ByVal bflag As Boolean)
        ' Polls the device for raw bytes and appends them to data at datalength; when not
        ' connected it only tries to connect, so that call collects nothing.
        Dim bValid As Boolean = False
        Dim rcvbuf(23) As Byte
        Dim lwdata As Integer
        Dim ftstatus As FT_STATUS
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventsStatus As Integer = 11
        Try
            If LinkDeviceOK Then
                If bflag Then
                    ' Request frame: two 55 headers, command 4, five zero bytes, the checksum 4 as
                    ' the sum of bytes 2 to 7, and two AA trailers; the same layout
                    ' SendCodeProtecol builds.
                    Dim sendbuf2() As Byte = {&H55, &H55, &H4, 0, 0, 0, 0, 0, &H4, &HAA, &HAA}
                    ftstatus = FT_Write(FT_Handle, sendbuf2, 11, 11)
                End If
                If ftstatus = FT_STATUS.FT_OK Then

                    ReDim rcvbuf(72)
                    ' FT_GetStatus reports in RxBytes how many bytes are waiting, and the buffer
                    ' is sized to exactly that before reading.
                    FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsStatus)
                    ' With nothing waiting RxBytes is 0, the array is empty, lwdata stays 0 and
                    ' nothing is appended.
                    ReDim rcvbuf(RxBytes - 1)
                    If RxBytes > 0 Then
                        FT_Read(FT_Handle, rcvbuf, RxBytes, lwdata)
                    End If

                    If lwdata > 0 Then
                        ' Not a ring: if the new bytes would overrun data, writing restarts at 0
                        ' and older bytes are overwritten. Example: data.Length 1000, datalength
                        ' 990 and 20 new bytes, so datalength becomes 0 and ends at 20.
                        If lwdata + datalength > data.Length Then
                            datalength = 0
                        End If
                        For i As Integer = 0 To lwdata - 1
                            data(datalength) = rcvbuf(i)
                            datalength += 1
                        Next
                    End If
                Else
                    ' Marks the link down, so the next call goes to the reconnect branch.
                    LinkDeviceOK = False
                End If
            Else
                ' Up to four attempts to open device 0; on success the device is reset, given 50
                ' ms read and write timeouts, and LinkDeviceOK is set.
                For k As Integer = 0 To 3
                    ftstatus = FT_Open(0, FT_Handle)
                    If ftstatus = FT_STATUS.FT_OK Then
                        If ftstatus = FT_STATUS.FT_OK Then
                            FT_ResetDevice(FT_Handle)
                            FT_SetTimeouts(FT_Handle, 50, 50)

                            LinkDeviceOK = True
                        End If
                        Exit For
                    End If
                Next

            End If
        Catch ex As Exception
            ' Logs through DataExecuteNonQuery with quotes in the message doubled, so the text
            ' stays inside its SQL string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & _
                          "','GetPressureData','" & ex.Message.Replace("'", "''") & "')"
            DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '发送命令字
    Public Sub SendCodeProtecol(ByVal tyCommandCode As Byte, ByVal szString As String, Optional ByVal bShowMsg As Boolean = True)
        ' Frame of 11 bytes: 55 55, the command, five zero bytes, the command again at byte 8, AA
        ' AA. Byte 8 is the checksum VerifyCRS checks, sum of bytes 2 to 7 mod 256, which equals
        ' the command when the payload is zero. The error text is shown only when bShowMsg is
        ' True.
        Dim szError As String = ""

        Dim _protecolByte() As Byte = {&H55, &H55, tyCommandCode, 0, 0, 0, 0, 0, tyCommandCode, &HAA, &HAA}
        If Not SendProtecol(szError, _protecolByte) And bShowMsg Then
            MessageBox.Show(szError, szString + "_Error")
        Else

        End If
    End Sub

    Public Sub SendCodeProtecolMacSearch(ByVal tyCommandCode As Byte, ByVal type As Byte, ByVal szString As String, Optional ByVal bShowMsg As Boolean = True)
        Dim szError As String = ""

        ' Same layout as SendCodeProtecol with type at byte 7, so the checksum becomes command
        ' plus type; e.g. command 6 with type 1 gives 7.
        Dim _protecolByte() As Byte = {&H55, &H55, tyCommandCode, 0, 0, 0, 0, type, CByte(tyCommandCode + type), &HAA, &HAA}
        If Not SendProtecol(szError, _protecolByte) And bShowMsg Then
            MessageBox.Show(szError, szString + "_Error")
        Else

        End If
    End Sub
    '校验
    Public Function VerifyCRS(ByVal _byte() As Byte, ByVal n As Integer, ByVal iCRS As Integer) As Boolean
        ' Sums the first n bytes and compares the total mod 256 with iCRS. Example: bytes F0 00 00
        ' 00 00 00 sum to 240, so iCRS must be 240. An n larger than the array throws.
        Dim i As Integer = 0
        Dim m As Single = 0
        For i = 0 To n - 1
            m += _byte(i)
        Next

        m = m Mod 256
        If m = iCRS Then
            Return True
        Else
            Return False
        End If
    End Function
    '异常状态信息
    Public Sub OnExceStatusInformation(ByVal ER() As Byte, ByRef szStatusInfo As String)
        ' Builds a comma-separated status text from bits of ER(4) and ER(2), and updates
        ' bBlueToothStatu from mask &H8 of ER(4) only when mask &H2 is set. A Nothing array
        ' returns without touching szStatusInfo.
        If ER Is Nothing Then Exit Sub
        szStatusInfo = ""
        If (ER(4) And &H2) = &H2 Then
            szStatusInfo = "蓝牙传输"
            If (ER(4) And &H4) = 0 Then '蓝牙未启动
                szStatusInfo &= ",蓝牙未启动"
            Else
                szStatusInfo &= ",蓝牙已启动"
            End If
            If (ER(4) And &H8) = 0 Then '蓝牙未连接
                szStatusInfo &= ",蓝牙未连接"
                bBlueToothStatu = False
            Else
                szStatusInfo &= ",蓝牙已连接"
                bBlueToothStatu = True
            End If
        Else
            ' szStatusInfo is still empty at this point, so the wired-transfer text starts with a
            ' comma.
            szStatusInfo &= ",有线传输"
        End If
        ' 22 is &H16, the masks 2, 4 and 16 together; all three set selects the wireless settings
        ' text instead of the ER(2) mode bit.
        If (ER(4) And 22) = (&H2 + &H4 + &H10) Then '蓝牙设置模式
            szStatusInfo &= ",蓝牙设置模式"
        Else
            If (ER(2) And &H2) = 0 Then '设置模式
                szStatusInfo &= ",设置模式"
            Else
                szStatusInfo &= ",采样模式"
            End If
        End If
        ' Mask &H4 of ER(2) clear reports the C check as abnormal, set reports it normal.
        If (ER(2) And &H4) = 0 Then
            szStatusInfo &= ",C异常"
        Else
            szStatusInfo &= ",C正常"
        End If

        ' Mask &H8 set adds the catheter ID mismatch text; clear adds nothing.
        If (ER(2) And &H8) = &H8 Then
            szStatusInfo &= ",导管ID号不一致"
        Else
        End If

    End Sub

    '异常信息
    Public Sub DealWithErrorInformation(ByVal ER() As Byte, ByRef szErrorInfo As String)
        ' Appends one message per set bit, masks 1, 2 and 4 of ER(0) and 1 to &H80 of ER(1), each
        ' ending in a semicolon except the last. No set bits leave szErrorInfo empty; a Nothing
        ' array leaves it untouched.
        If ER Is Nothing Then Exit Sub
        szErrorInfo = ""
        Dim szBinary As String = Convert.ToString(ER(0), 2)
        Dim iTmp As Byte = (ER(0) And &H4)
        If (ER(0) And &H1) = 1 Then
            szErrorInfo &= "温度传感器异常;"
        End If
        If (ER(0) And &H2) = &H2 Then
            szErrorInfo &= "导管断开连接;"
        End If
        If (ER(0) And &H4) = &H4 Then
            szErrorInfo &= "EEPROM读写错误;"
        End If
        If (ER(1) And &H1) = 1 Then
            szErrorInfo &= "温度传感器校正参数未创建;"
        End If
        If (ER(1) And &H2) = &H2 Then
            szErrorInfo &= "客户使用次数未初始化;"
        End If
        If (ER(1) And &H4) = &H4 Then
            szErrorInfo &= "导管编号未创建;"
        End If
        If (ER(1) And &H8) = &H8 Then
            szErrorInfo &= "压力通道编号参数未创建;"
        End If
        If (ER(1) And &H10) = &H10 Then
            szErrorInfo &= "压力通道温度校正参数未创建;"
        End If
        If (ER(1) And &H20) = &H20 Then
            szErrorInfo &= "压力通道压力线性校准参数未创建;"
        End If
        If (ER(1) And &H40) = &H40 Then
            szErrorInfo &= "压力通道压力基线未创建;"
        End If
        If (ER(1) And &H80) = &H80 Then
            szErrorInfo &= "压力传感器数、温度传感器数、阻抗数未初始化"
        End If
        If szErrorInfo = "" Then
        End If

    End Sub


#Region "处理数据"

    ''' <summary>
    ''' Consumes frames from MainFormDataPross starting at the shared data_index and leaves
    ''' data_index at the first byte not yet handled, so an incomplete frame is parsed on a later
    ''' call. Every frame starts 55 55 and its third byte selects the command.
    ''' </summary>
    Public Sub DealwithELDEDEX_Data(ByVal MainFormDataPross() As Integer, ByVal data_num As Integer, ByRef szInfoResult As String, ByRef tmpData() As Single, ByRef tmpCount As Integer, ByVal baselineAdd() As Integer)
        Dim bExcPresent As Boolean = True '是否存在解析
        Dim sptoolByte() As Byte '校验
        Dim iLen As Integer '数据长度
        Dim iVerify As Integer '校验
        Dim tmpString As String = ""
        ' Each pass either consumes a frame, skips one byte to resynchronise, or exits when the
        ' buffer runs out.
        While bExcPresent
            If data_index < data_num Then   '有数据
                '判断帧头
                If (MainFormDataPross(data_index) = &H55 And MainFormDataPross(data_index + 1) = &H55) Then
                    tmpString = ""
                    Select Case (MainFormDataPross(data_index + 2))      '命令码
                        Case &H2, &H3, &HF0, &H7, &H8, &H9, &HD, &H1E '通道准备,通道复位,初始化，阈值设置,模式切换,色带长度，
                            ' Fixed frames: these 5 plus the 6 added below give the 11-byte short
                            ' frame.
                            iLen = 5    '固定长度
                        Case &H16, &H20 '通道状态
                            ' Two-byte big-endian length at bytes 3 and 4; e.g. 0 and 100 give 100
                            ' + 2 + 6 = 108 bytes, the same total ExplainCatheterAllParameter
                            ' computes.
                            iLen = MainFormDataPross(data_index + 3) * 256 + MainFormDataPross(data_index + 4) + 2
                        Case &H4, &H5, &H6, _
                             &HE, &HF, &H10, &H11, &H12, &H13, &H14, &H15 _
                            , &H1F, &H21, &H22, &H23, &H24, &H25, &H26, &H27, &H28, &H29, &H2A
                            ' One-byte length; e.g. an sp frame with LEN &H10 gives 16 + 1 + 6 =
                            ' 23 bytes: header, command, LEN, 16 data bytes, one byte, AA AA.
                            iLen = MainFormDataPross(data_index + 3) + 1
                    End Select
                    iLen += 6
                    ' Leaving data_index on the header when the frame is incomplete lets the next
                    ' call retry once more bytes arrive.
                    If data_index + iLen > data_num Then
                        bExcPresent = False
                        Exit Sub    '数据不全
                    End If
                    Select Case (MainFormDataPross(data_index + 2))      '命令码
                        Case &H0 '通道信息
                            ' Status fields are decoded only when the AA AA trailer sits at bytes
                            ' 9 and 10; either way all 11 bytes are skipped.
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                Dim tmpArray(4) As Byte
                                iLen = 0
                                For i As Integer = 3 To 7
                                    tmpArray(iLen) = MainFormDataPross(data_index + i)
                                    iLen += 1
                                Next
                                Dim tmpsz As String = ""
                                ' Payload bytes 3 to 7 become ER(0) to ER(4) for
                                ' OnExceStatusInformation.
                                OnExceStatusInformation(tmpArray, tmpsz)
                                szInfoResult = tmpsz
                            End If

                            data_index += 11 '一帧数据长度为11
                        Case &H1 '通道报告
                            data_index += 11
                        Case &H2 '通道准备
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                iLen = MainFormDataPross(data_index + 3)
                                ' Byte 3 of 1 reports a connected catheter and 2 a connection
                                ' fault; other values leave szInfoResult unchanged.
                                If iLen = 1 Then
                                    szInfoResult = "导管连接正常"
                                ElseIf iLen = 2 Then
                                    szInfoResult = "导管连接异常"
                                End If
                            End If
                            data_index += 11
                        Case &H3 'generate error
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                Dim ERROR_byte(4) As Byte
                                iLen = 0
                                For i As Integer = 3 To 7
                                    ERROR_byte(iLen) = MainFormDataPross(data_index + i)
                                    iLen += 1
                                Next
                                Dim szError As String = ""
                                ' Payload bytes 3 to 7 become ER(0) to ER(4) for
                                ' DealWithErrorInformation.
                                DealWithErrorInformation(ERROR_byte, szError)
                            End If
                            data_index += 11
                        Case &H4 ' Sp
                            If (MainFormDataPross(data_index) = &H55 And MainFormDataPross(data_index + 1) = &H55 And MainFormDataPross(data_index + 2) = &H4) Then
                                Select Case (MainFormDataPross(data_index + 3))
                                    Case &H10
                                        ' m_ProtecolDataLength is the offset of the last AA: 22
                                        ' for 16 data bytes and 24 for 18, so data_index +
                                        ' m_ProtecolDataLength + 1 is the start of the next frame.
                                        m_ProtecolDataLength = 22
                                    Case &H12
                                        m_ProtecolDataLength = 24
                                End Select
                                ' i_length points at the byte after the data, so the trailer sits
                                ' at i_length + 1 and + 2; for LEN &H10 that is offsets 21 and 22.
                                Dim i_length As Integer = data_index + 3 + MainFormDataPross(data_index + 3) + 1
                                If MainFormDataPross(data_index + 2) = &H4 And MainFormDataPross(i_length + 1) = &HAA And MainFormDataPross(i_length + 2) = &HAA Then
                                    lELDEDEXGetdataLength += 1 '计数
                                    ' lELDEDEXGetdataLength counts complete sp frames across
                                    ' calls; only odd counts (first, third, ...) yield samples, so
                                    ' every second frame is dropped.
                                    If (lELDEDEXGetdataLength Mod 2 = 0) Then
                                    Else
                                        Dim bbegin As Integer = CInt((data_index + 4))
                                        Dim i_Dbegin As Integer = CInt((bbegin + 16 - 1))
                                        Dim tmpValue As Integer
                                        Dim fRealTimeT As Single
                                        If (MainFormDataPross(data_index + 3) Mod 16 = 0 Or MainFormDataPross(data_index + 3) Mod 18 = 0) Then
                                            If MainFormDataPross(data_index + 3) = &H12 Then
                                                ' With LEN &H12 the two bytes after the eight
                                                ' channels hold the temperature in tenths; e.g. 1
                                                ' and 14 give 270, so 27.0, which also goes out
                                                ' through szInfoResult.
                                                tmpValue = (MainFormDataPross(i_Dbegin + 1) * 256 + MainFormDataPross(i_Dbegin + 2))
                                                fRealTimeT = tmpValue / 10
                                                m_SolidCP.fRealtimeT = fRealTimeT
                                                szInfoResult = Format(fRealTimeT, "0.0")
                                            End If
                                            Dim iIndex As Integer = 0
                                            Dim bdatabyte As String = ""
                                            ' Eight channels of two big-endian bytes from bbegin
                                            ' to bbegin + 15; bit is the channel index 0 to 7 for
                                            ' baselineAdd and the m_SolidCP coefficient arrays.
                                            For i As Integer = bbegin To i_Dbegin Step 2
                                                Dim fVALUE As Single = 0
                                                Dim bit As Integer = (i - bbegin) \ 2
                                                ' Clears the high flag bit by writing back into the
                                                ' array; an array passed ByVal still shares its
                                                ' elements, so the caller's buffer changes too.
                                                If MainFormDataPross(i) >= &H80 Then MainFormDataPross(i) -= &H80
                                                bdatabyte = bdatabyte & CStr(MainFormDataPross(i)) & "    " & CStr(MainFormDataPross(i + 1)) & "  "
                                                ' The raw count is scaled by the amplifier factors,
                                                ' the channel baseline and the temperature drift
                                                ' since fTbaseline are subtracted, and the result is
                                                ' multiplied by the channel slope corrected by KT
                                                ' per degree away from 21.
                                                fVALUE = ((MainFormDataPross(i) * 256 + MainFormDataPross(i + 1)) * HARDWAREAMPLIFY * m_SolidCP.m_Conamp - baselineAdd(bit) - (m_SolidCP.fRealtimeT - m_SolidCP.fTbaseline) * m_SolidCP.t(bit)) * (m_SolidCP.k(bit) + KT * (m_SolidCP.fRealtimeT - 21))
                                                ' tmpData grows by one element per sample, so
                                                ' tmpCount is also the number of samples collected
                                                ' so far.
                                                ReDim Preserve tmpData(tmpCount)
                                                tmpData(tmpCount) = fVALUE
                                                tmpCount += 1
                                            Next
                                            Dim btadatabyte As String = ""

                                        End If
                                    End If
                                    data_index += m_ProtecolDataLength + 1
                                Else
                                    ' Without the trailer in the expected place the header is
                                    ' treated as noise and the scan moves one byte on.
                                    data_index += 1
                                End If

                            Else
                                data_index += 1
                            End If
                        Case &H5 'Rp
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                iLen = MainFormDataPross(data_index + 3)
                                ' Byte 3 of 2 means connected and 3 not connected; both also
                                ' update bBlueToothStatu.
                                If iLen = 2 Then
                                    szInfoResult = "蓝牙已连接"
                                    bBlueToothStatu = True
                                ElseIf iLen = 3 Then
                                    szInfoResult = "蓝牙未连接"
                                    bBlueToothStatu = False
                                End If
                            End If
                            data_index += 11
                        Case &H6
                            iLen = MainFormDataPross(data_index + 3)
                            ' Frame length is 7 plus 5 per entry: header, command, count, the
                            ' 5-byte entries, one byte, AA AA; e.g. 2 entries give 17 bytes.
                            Dim iFrameLen As Integer = 7 + iLen * 5
                            Dim strMac As String = ""
                            tmpString = ""
                            If (MainFormDataPross(data_index + iFrameLen - 2) = &HAA And MainFormDataPross(data_index + iFrameLen - 1) = &HAA) Then
                                ' The list is rebuilt on each valid frame, and szInfoResult ends
                                ' up holding only the last entry.
                                lstBlueToothMac.Clear()
                                For i As Integer = 0 To iLen - 1
                                    strMac = Chr(MainFormDataPross(data_index + i * 5 + 4)) & Chr(MainFormDataPross(data_index + i * 5 + 5)) & Chr(MainFormDataPross(data_index + i * 5 + 6)) & Chr(MainFormDataPross(data_index + i * 5 + 7)) & Chr(MainFormDataPross(data_index + i * 5 + 8))
                                    tmpString = tmpString & "     " & strMac
                                    lstBlueToothMac.Add(strMac)
                                Next
                                szInfoResult = strMac
                                data_index += iFrameLen
                            Else
                                data_index += iFrameLen
                            End If
                        Case &H7 '蓝牙MAC回写
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                Dim strMac As String = ""
                                strMac = Chr(MainFormDataPross(data_index + 3)) & Chr(MainFormDataPross(data_index + 4)) & Chr(MainFormDataPross(data_index + 5)) & Chr(MainFormDataPross(data_index + 6)) & Chr(MainFormDataPross(data_index + 7))
                                szInfoResult = "蓝牙MAC回写成功" & strMac
                            End If
                            data_index += 11
                        Case &H8 '蓝牙重启
                            iLen = MainFormDataPross(data_index + 3)
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                ' Byte 3 of 1 reports the transmitter restart and 2 the receiver
                                ' restart.
                                Select Case iLen
                                    Case 1
                                        szInfoResult = "蓝牙发送器重启成功"
                                    Case 2
                                        szInfoResult = "蓝牙接收器重启成功"
                                End Select
                            End If
                            data_index += 11
                        Case &H9
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                iLen = MainFormDataPross(data_index + 3)
                                ' Byte 3 is the battery percentage; readings above 100 are stored
                                ' as 1.
                                iBatteryPower = iLen
                                If (iBatteryPower > 100) Then iBatteryPower = 1
                            End If
                            data_index += 11
                        Case &HD
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then

                            End If
                            data_index += 11
                        Case &HF0 '重置******************
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                iLen = 6    '固定长度
                                ' Bytes 2 to 7, command included, are summed by VerifyCRS against
                                ' the checksum at byte 8.
                                ReDim Preserve sptoolByte(0 To iLen - 1)
                                Dim j As Integer = 0
                                For i As Integer = 2 To 7
                                    sptoolByte(j) = MainFormDataPross(data_index + i)
                                    j += 1
                                Next
                                iVerify = MainFormDataPross(data_index + 8)   '校验位
                                ' A matching checksum reports the settings-mode text; a mismatch
                                ' reports nothing, and both paths skip the 11 bytes.
                                If VerifyCRS(sptoolByte, iLen, iVerify) Then
                                    For i As Integer = 0 To 10
                                        tmpString = tmpString & " " & MainFormDataPross(data_index + i).ToString
                                    Next
                                    szInfoResult = "蓝牙设置模式"
                                Else

                                    Dim i As Integer = 0
                                End If
                            End If
                            data_index += 11
                        Case &HFF 'remark//校验
                            If (MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA) Then
                                iLen = MainFormDataPross(data_index + 3)
                                data_index += 11
                            Else
                                data_index += 11
                            End If

                        Case Else
                            ' Unknown command: step one byte and look for the next header.
                            data_index += 1
                    End Select
                Else
                    ' No header at data_index: step one byte while at least two bytes remain,
                    ' otherwise stop and keep the position.
                    If data_index + 1 < data_num Then   '判断下一个字节
                        data_index += 1
                    Else
                        bExcPresent = False
                        Exit Sub    '数据不全
                    End If
                End If
            Else
                bExcPresent = False
                Exit Sub    '数据不全
            End If
        End While

    End Sub

    ''' <summary>
    ''' MEDGT streams sp frames 55 55 04 LEN payload x AA AA (LEN 16, or 18 with the temperature in
    ''' tenths after the 8 channels). As in DealwithELDEDEX_Data, every second frame is dropped,
    ''' counted by lMEDGTGetdataLength, and a value is the temperature-corrected pressure less
    ''' baselineAdd. data_index carries over, so an incomplete frame waits for the next call.
    ''' </summary>
    Public Sub DealwithMEDGT_Data(ByVal MainFormDataPross() As Integer, ByVal data_num As Long, ByRef DataType As String, ByRef tmpData() As Single, ByRef tmpCount As Integer, ByVal baselineAdd() As Integer)
        Try
            ' At least header, command and length byte must be present before a frame can be
            ' classified.
            While data_index + 3 < data_num
                If MainFormDataPross(data_index) = &H55 And MainFormDataPross(data_index + 1) = &H55 Then
                    If MainFormDataPross(data_index + 2) = &H4 And (MainFormDataPross(data_index + 3) = &H10 Or MainFormDataPross(data_index + 3) = &H12) Then
                        If MainFormDataPross(data_index + 3) = &H10 Then
                            m_ProtecolDataLength = 22
                        Else
                            m_ProtecolDataLength = 24
                        End If
                        ' The last AA sits at data_index + m_ProtecolDataLength, so that index
                        ' must be below data_num; otherwise data_index stays on the header for the
                        ' next call.
                        If data_index + m_ProtecolDataLength >= data_num Then Exit Sub '数据不全
                        If MainFormDataPross(data_index + m_ProtecolDataLength - 1) = &HAA And MainFormDataPross(data_index + m_ProtecolDataLength) = &HAA Then
                            lMEDGTGetdataLength += 1 '计数
                            If lMEDGTGetdataLength Mod 2 = 1 Then
                                Dim bbegin As Long = data_index + 4
                                If MainFormDataPross(data_index + 3) = &H12 Then
                                    m_SolidCP.fRealtimeT = (MainFormDataPross(bbegin + 16) * 256 + MainFormDataPross(bbegin + 17)) / 10
                                    DataType = Format(m_SolidCP.fRealtimeT, "0.0")
                                End If
                                For bit As Integer = 0 To 7
                                    ' Masking with &H7F drops the high flag bit without changing
                                    ' the input buffer; e.g. bytes &H81 and &H10 give 1 * 256 + 16
                                    ' = 272.
                                    Dim iRaw As Integer = (MainFormDataPross(bbegin + bit * 2) And &H7F) * 256 + MainFormDataPross(bbegin + bit * 2 + 1)
                                    ReDim Preserve tmpData(tmpCount)
                                    tmpData(tmpCount) = (iRaw * HARDWAREAMPLIFY * m_SolidCP.m_Conamp - baselineAdd(bit) - (m_SolidCP.fRealtimeT - m_SolidCP.fTbaseline) * m_SolidCP.t(bit)) * (m_SolidCP.k(bit) + KT * (m_SolidCP.fRealtimeT - 21))
                                    tmpCount += 1
                                Next
                            End If
                            data_index += m_ProtecolDataLength + 1
                        Else
                            data_index += 1
                        End If
                    ElseIf data_index + 10 >= data_num Then
                        Exit Sub '数据不全
                    ElseIf MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA Then
                        data_index += 11 '状态等11字节应答
                    Else
                        data_index += 1
                    End If
                Else
                    data_index += 1
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "DealwithMEDGT_Data_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    '发送协议
    Public Function SendProtecol(ByRef szError As String, ByVal lpBuffer() As Byte) As Boolean
        ' Checks run in order: a buffer, a known device description, the one description that
        ' supports these commands, then an open link; the first failure sets szError and returns
        ' False. True only when FT_Write reports FT_OK.
        Try
            szError = ""
            If lpBuffer Is Nothing Then
                szError = "输入非法协议"
                Return False
            ElseIf FT_Description Is Nothing Then
                szError = "USB接口未连接成功"
                Return False
            ElseIf FT_Description <> "MEDGT" Then
                szError = FT_Description.ToString() & "该接口不支持蓝牙"
                Return False
            End If

            If LinkDeviceOK Then
                Dim lwdata As Integer = 0
                ftstatus = FT_Write(FT_Handle, lpBuffer, lpBuffer.Length, lwdata)
                If ftstatus = FT_STATUS.FT_OK Then
                    Return True
                Else
                    szError = "上位机发送命令失败"
                    Return False
                End If
            Else
                szError = "未发现连接设备"
                Return False
            End If
        Catch ex As Exception
            ' Exceptions are returned as text with the stack trace instead of being thrown.
            szError = ex.Message.ToString & "    " & ex.StackTrace.ToString
            Return False
        End Try
    End Function

    '导管参数解析
    Public Function ExplainCatheterAllParameter(ByVal data As Int32(), ByRef dataIndex As Int64, ByVal data_num As Int64, ByRef szInfo As String) As Boolean
        ' Frame: 55 55, command, two-byte length, tmpLen data bytes, one byte, AA AA, so tmpLen +
        ' 8 bytes in all; e.g. tmpLen 100 gives 108 bytes with data at offsets 5 to 104 and the
        ' trailer at 106 and 107.
        Dim tmpLen As Integer = data(dataIndex + 3) * 256 + data(dataIndex + 4) '数据部分的长度
        Dim iLen As Integer = tmpLen + 8

        szInfo = "NULL"
        Dim _ArrByte((iLen - 1)) As Byte
        ' Incomplete frame: returns False with dataIndex unchanged and szInfo 'NULL', so the
        ' caller can retry after more bytes arrive.
        If dataIndex + iLen - 1 >= data_num Then

            Return False
        End If
        ' A bad trailer still skips the whole frame and returns True, with szInfo left as 'NULL'.
        If (data(dataIndex + iLen - 2) = &HAA And data(dataIndex + iLen - 1) = &HAA) Then '帧尾匹配
            szInfo = ""
            Dim _DataByte((tmpLen - 1)) As Byte
            For i As Integer = 0 To tmpLen - 1
                _DataByte(i) = data(dataIndex + 5 + i)
            Next
            '导管参数解析
            GetCatheterAllParameter(_DataByte, szInfo)
        End If

        dataIndex += iLen
        Return True
    End Function

    ''' <summary>
    ''' Parses the catheter block into display text and the m_SolidCP arrays b, k and t. Block
    ''' offsets are fixed: counts at 0 to 2, baselines at 3, slopes at 19, temperature factors at
    ''' 35, channel numbers at 51, ID at 59, use counts at 65, temperature zero and slope at 69 to
    ''' 72, so at least 73 bytes are read.
    ''' </summary>
    Private Sub GetCatheterAllParameter(ByVal _byte() As Byte, ByRef szCatheterInfo As String)
        If _byte Is Nothing Then
            szCatheterInfo = "0"
            Exit Sub
        End If
        Dim textstring As String = "压力传感器数:"
        ' pressNum sets how many entries each block yields and how many m_SolidCP slots are
        ' written.
        Dim pressNum As Integer = _byte(0)

        '加入保护性代码 只允许36通道。

        If pressNum > 36 Then
            szCatheterInfo = "导管压力传感器数、温度传感器数、阻抗传感器组未创建，请创建后再读取"
            MsgBox(szCatheterInfo)
            Exit Sub
        End If

        textstring &= pressNum.ToString
        Dim TNum As Integer = _byte(1)
        Dim temptring As String = ""
        textstring &= vbCr & "温度传感器数:" & TNum.ToString
        Dim ZNum As Integer = _byte(2)
        textstring &= vbCr & "阻抗传感器数:" & ZNum.ToString
        Dim Index As Integer = 3

        Dim fAPValue((pressNum - 1)) As Single '基线
        Dim fAPK((pressNum - 1)) As Single '
        Dim fAPT((pressNum - 1)) As Single '
        Dim toolsNumber((pressNum - 1)) As Single '通道

        '压力基线
        Dim basebyte() As Byte
        Dim j As Integer = 0
        textstring &= vbCr
        textstring &= "压力基线:"
        ' Baselines are raw big-endian words; e.g. bytes 39 and 16 give 39 * 256 + 16 = 10000.
        For i As Integer = Index To (Index + pressNum * 2 - 1) Step 2
            fAPValue(j) = (_byte(i) * 256 + _byte(i + 1))
            m_SolidCP.b(j) = fAPValue(j)
            textstring &= " " & fAPValue(j).ToString
            j += 1
        Next i

        '压力线性系数
        Index += 16  'J=((A*256+B-32768)/10000)*B  
        j = 0
        textstring &= vbCr & "压力线性系数:"
        For i As Integer = Index To (Index + pressNum * 2 - 1) Step 2
            ' Slope is the word less 32768, over 10000; e.g. 42768 gives 1.0 and 32768 gives 0.
            fAPK(j) = CSng((_byte(i) * 256 + _byte(i + 1) - 32768) / 10000)
            m_SolidCP.k(j) = fAPK(j)
            textstring &= " " & fAPK(j).ToString
            j += 1
        Next i

        '压力通道温度校准参数
        Index += 16
        j = 0
        textstring &= vbCr & "压力通道温度校准参数:"
        For i As Integer = Index To (Index + pressNum * 2 - 1) Step 2
            ' Temperature factor is the word less 32768, over 1000, minus 10; e.g. 42768 gives 0
            ' and 32768 gives -10.
            fAPT(j) = CSng((_byte(i) * 256 + _byte(i + 1) - 32768) / 1000 - 10)
            m_SolidCP.t(j) = fAPT(j)
            textstring &= " " & fAPT(j).ToString
            j += 1
        Next

        '压力通道编号
        Index += 16
        j = 0
        textstring &= vbCr & "压力通道编号:"
        ' One byte per channel number; the block is given 8 bytes before the ID starts.
        For i As Integer = Index To (Index + pressNum - 1)
            toolsNumber(j) = _byte(i)
            textstring &= " " & toolsNumber(j).ToString
            j += 1
        Next i

        '导管编号
        Index += 8
        j = 0
        textstring &= vbCr & "导管编号:"
        Dim catheterId((5)) As Byte
        For i As Integer = Index To (Index + 6 - 1)
            catheterId(j) = _byte(i)
            j += 1
        Next i
        Dim szCatheterID As String = ""
        ' GetCatheterID turns the six ID bytes into text.
        Call GetCatheterID(catheterId, szCatheterID)
        textstring &= " " & szCatheterID

        Index += 6

        '导管使用次数
        Dim Number As Integer = (_byte(Index) * 256 + _byte(Index + 1))
        textstring &= vbCr & "导管使用次数:" & Number.ToString

        ' Both counts are big-endian words: use count at Index and Index + 1, customer count at
        ' Index + 2 and Index + 3.
        Dim cNumber As Integer = (_byte(Index + 2) * 256 + _byte(Index + 3))
        textstring &= vbCr & "导管客户次数:" & cNumber.ToString

        '温度零位基线值
        Index += 4
        ' Temperature zero is (word - 500) / 100, e.g. 2500 gives 20. The slope that follows
        ' treats byte Index + 2 less &H80 as a signed high byte over 10000, so &H80 and 100 give
        ' 0.01 and &H7F and 0 give -0.0256.
        Dim isingle As Single = CSng(((_byte(Index) * 256 + _byte(Index + 1)) - 500) / 100)
        textstring &= vbCr & "温度零位基线值:" & isingle.ToString

        '温度线性系数
        Dim isingle2 As Single = CSng(((((_byte(Index + 2) - &H80) * 256) + _byte(Index + 3)) / 10000))
        textstring &= vbCr & "温度线性系数:" & isingle2.ToString

        szCatheterInfo = textstring
        ' Set only on this full path; the channel-count guard above exits before reaching it.
        m_SolidCP.bStatus = True

    End Sub


    ''' <summary>
    ''' The first byte becomes a character and the other five are appended as decimal numbers; e.g.
    ''' 65, 1, 2, 3, 4, 5 give 'A12345', while a byte of 12 adds two digits. Nothing yields '0' and
    ''' fewer than six bytes yield '1'.
    ''' </summary>
    Private Sub GetCatheterID(ByVal _byte() As Byte, ByRef szCatheterID As String)
        If _byte Is Nothing Then
            szCatheterID = "0"
            Exit Sub
        End If
        If _byte.Length < 6 Then
            szCatheterID = "1"
            Exit Sub
        End If
        Dim szbegin As Char = Chr(_byte(0))
        Dim Num As Integer = _byte.Length
        szCatheterID = ""
        For i As Integer = 1 To Num - 1
            szCatheterID = szCatheterID & _byte(i).ToString
        Next i
        szCatheterID = szbegin.ToString + szCatheterID
    End Sub

    '检查配置文件 20120808
    Public Function OnExeInspectProject(ByVal szInputByte As Byte, ByRef szOutputByte As Byte, ByVal IsRead As Boolean) As Boolean
        ' Read mode loads a byte value from the first line of the fixed InspectProject file; write
        ' mode stores szInputByte in the range 0 to 7, the three flags ConvertToInt decodes. The
        ' file is deleted before the range check, so an out-of-range value leaves no file.
        Dim reader As StreamReader
        Dim writer As StreamWriter

        Dim szPathString As String = Application.StartupPath & "\ini\InspectProject"

        If IsRead Then
            If File.Exists(szPathString) Then
                Try
                    reader = File.OpenText(szPathString)
                    szOutputByte = CByte(reader.ReadLine)
                    Return True
                Catch ex As Exception
                    MsgBox(ex.Message.ToString, MsgBoxStyle.MsgBoxHelp, "OnExeInspectProject_Error")
                    Return False
                Finally
                    reader.Close()
                End Try
            Else
                MsgBox("配置文件不存在，请联系管理员配置检查项目", MsgBoxStyle.MsgBoxHelp, "OnExeInspectProject_Error")
                Return False
            End If
        Else
            If File.Exists(szPathString) Then
                File.Delete(szPathString)
            End If
            Try
                ' A Byte is never negative, so only the upper limit of 7 can reject; e.g. 5 is
                ' stored and later decodes to bio and eso.
                If szInputByte >= 0 And szInputByte <= 7 Then
                    writer = File.CreateText(szPathString)
                    writer.WriteLine(szInputByte.ToString)  '写入文本
                    Return True
                Else
                    MsgBox("输入配置项目超出范围，请联系管理员配置检查项目", MsgBoxStyle.MsgBoxHelp, "OnExeInspectProject_Error")
                    Return False

                End If
            Catch ex As Exception
                MsgBox(ex.Message.ToString, MsgBoxStyle.MsgBoxHelp, "OnExeInspectProject_Error")
                Return False
            Finally
                ' Finally also runs after the Return above, so the line is flushed and the file
                ' closed.
                If writer IsNot Nothing Then writer.Close()
            End Try
        End If
    End Function

    '转换
    Public Sub ConvertToInt(ByVal szInputByte As Byte, ByRef eso As Boolean, ByRef ano As Boolean, ByRef bio As Boolean)

        ' Mask 1 sets bio, 2 sets ano and 4 sets eso; e.g. 6 gives ano and eso only. Higher bits
        ' are ignored.
        If (szInputByte And &H1) = &H1 Then
            bio = True
        Else
            bio = False
        End If
        If (szInputByte And &H2) = &H2 Then
            ano = True
        Else
            ano = False
        End If
        If (szInputByte And &H4) = &H4 Then
            eso = True
        Else
            eso = False
        End If

    End Sub

    '数据解析-------------------------测试

#Region "GAP24A"


    ''' <summary>
    ''' Parses the shared bioFeedbackData buffer that Get24PressureData fills, from the shared
    ''' data_index. Samples are appended to tmpData and, while bCalibration is set, calibrated
    ''' copies go to tmpCalibrationArray.
    ''' </summary>
    Public Sub ExplainDataGAP24A(ByVal data_num As Long, ByRef tmpData() As Single, ByRef tmpCount As Integer, ByRef baselineAdd() As Integer)
        Try
            ' A pressure frame needs 105 bytes with its AA trailer at +103 and +104, so the loop
            ' stops while fewer remain and resumes on a later call.
            While data_index + 104 < data_num And data_index + 104 < bioFeedbackData.Length

                If bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55 Then
                    If bioFeedbackData(data_index + 2) = &H4 And bioFeedbackData(data_index + 103) = &HAA And bioFeedbackData(data_index + 104) = &HAA Then
                        '压力数据
                        Dim dCount As Integer = bioFeedbackData(data_index + 6) \ 48 - 1
                        ' Byte +6 over 48 is the group count and dCount is that count less one;
                        ' e.g. 96 gives groups j = 0 and 1.
                        For j As Integer = 0 To dCount

                            Dim fT As Single = tmpCount \ 24
                            Dim iIndex As Integer = 0
                            ' Each group yields eight two-byte values from +7 to +22, shifted by
                            ' 48 per group.
                            For i As Integer = data_index + 7 + j * 48 To data_index + j * 48 + 21 Step 2
                                ReDim Preserve tmpData(tmpCount) '扩大地址
                                ' Two conversion pairs are chosen by the device serial number;
                                ' e.g. with the first pair, raw 15671 gives (15671 - 13800) /
                                ' 93.55 = 20.0, and GetCalibrationIndex reverses that same pair.
                                If FT_Serial_Number = "MDM-A1-232R" Then
                                    Dim fVALUE As Single = (bioFeedbackData(i) * 256 + bioFeedbackData(i + 1) - 13800)
                                    tmpData(tmpCount) = fVALUE / 93.55
                                Else
                                    Dim fVALUE As Single = (bioFeedbackData(i) * 256 + bioFeedbackData(i + 1) - 17000)
                                    tmpData(tmpCount) = fVALUE / 107
                                End If

                                If bCalibration Then
                                    ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                    ' iIndex is the channel 0 to 7 within this group for the low
                                    ' average, baseline and calibration index; GetCalibrationIndex
                                    ' never returns 0, so the divisor is nonzero.
                                    tmpCalibrationArray(tmpCalibrationIndex) = (tmpData(tmpCount) - iniAverageLow(iIndex) - baselineAdd(iIndex)) / GetCalibrationIndex(iIndex, iniCalibrationIndex(iIndex), tmpData(tmpCount))
                                    tmpCalibrationIndex += 1
                                    iIndex += 1
                                End If
                                tmpCount += 1

                            Next

                        Next

                        Dim iTCount As Integer = 1
                        If FT_Serial_Number = "MDM-A1-232R" Then iTCount = 2

                        data_index += 210

                    ElseIf bioFeedbackData(data_index + 2) = &H5 And bioFeedbackData(data_index + 9) = &HAA And bioFeedbackData(data_index + 10) = &HAA Then
                        ' Big-endian tank pressure; CurrentPressure follows only when the reading
                        ' moves more than 2 away, e.g. from 100 a reading of 102 is ignored and
                        ' 103 is taken.
                        RealTimeTankPressure = bioFeedbackData(data_index + 3) * 256 + bioFeedbackData(data_index + 4)
                        If (RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2) Then
                        Else
                            CurrentPressure = CInt(RealTimeTankPressure)
                        End If

                        data_index += 11

                    Else
                        data_index += 1
                    End If
                Else
                    data_index += 1
                End If

            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "ExplainDataGAP24A_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Public Sub Get24PressureData()

        ' Requests one burst of pressure data and appends the reply to bioFeedbackData for
        ' ExplainDataGAP24A.
        Dim bValid As Boolean = False
        Dim sendbuf() As Byte = {&H55, &H55, &H4, 0, 0, 0, 0, 0, 0, &HAA, &HAA}
        Dim rcvbuf(104) As Byte
        Dim lwdata As Integer
        Dim ftstatus As FT_STATUS
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventsStatus As Integer = 11
        Try
            If LinkDeviceOK Then
                Dim i As Integer
                System.Threading.Thread.Sleep(10)
                ' Bytes already waiting are read into a throwaway buffer first, so only the reply
                ' to this request is appended.
                FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsStatus)
                ReDim rcvbuf(RxBytes - 1)

                If RxBytes > 0 Then
                    Dim receiveBuf(RxBytes - 1) As Byte
                    FT_Read(FT_Handle, receiveBuf, RxBytes, lwdata)
                End If
                ftstatus = FT_Write(FT_Handle, sendbuf, 11, 11)
                System.Threading.Thread.Sleep(10)

                If ftstatus = FT_STATUS.FT_OK Then

                    Dim iTotalLength As Integer = 0 '收到数据大小
                    Dim iNum As Integer = 0 '读取次数
                    ' Polls up to six times, 10 ms apart, stopping early once 2625 bytes have
                    ' arrived.
                    While (iTotalLength < 2625)
                        lwdata = 0

                        FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsStatus)
                        ReDim rcvbuf(RxBytes - 1)

                        If RxBytes > 0 Then
                            Dim receiveBuf(RxBytes - 1) As Byte
                            FT_Read(FT_Handle, rcvbuf, RxBytes, lwdata)
                        End If

                        If lwdata > 0 Then '缓冲区有数据
                            iTotalLength += lwdata
                            ' Overflow restarts both the write position and the parser's
                            ' data_index at 0, dropping the unparsed bytes so parsing begins again
                            ' at the new data.
                            If lwdata + bioFeedbackDataIndex > bioFeedbackData.Length Then
                                data_index = 0
                                bioFeedbackDataIndex = 0
                            End If
                            For i = 0 To lwdata - 1
                                bioFeedbackData(bioFeedbackDataIndex) = rcvbuf(i)
                                bioFeedbackDataIndex += 1
                            Next

                        End If
                        iNum += 1
                        If iNum > 5 Then
                            Exit While
                        End If
                        System.Threading.Thread.Sleep(10)

                    End While

                Else
                    ' A failed request closes the handle and clears LinkDeviceOK, so the next call
                    ' reconnects through Linkdevice_FT245R.
                    FT_Close(FT_Handle)
                    LinkDeviceOK = False
                End If

            Else
                Linkdevice_FT245R(hardstr)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Get24PressureData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#End Region

#Region "<其他>"

    ''' <summary>
    ''' Classifies by the first six header bytes, testing in the order below and returning the first
    ''' match; e.g. byte 2 = 2 with byte 4 = 1 is CUR before the TGA tests run, while byte 2 = 2
    ''' with byte 4 = 0 is TGA_Normal. Files shorter than six bytes leave the rest of head zero; a
    ''' missing file returns FileError.
    ''' </summary>
    Public Function GetImageFileForm(ByVal ImageFilePath As String) As ImageForm
        Dim head(5) As Byte
        If My.Computer.FileSystem.FileExists(ImageFilePath) Then
            Dim fs As New IO.FileStream(ImageFilePath, IO.FileMode.Open)
            fs.Read(head, 0, head.Length)
            fs.Close()
            ' 判断格式
            If (head(0) = 66 And head(1) = 77) Then Return ImageForm.BMP
            If (head(0) = 255 And head(1) = 216) Then Return ImageForm.JPEG
            ' The two GIF kinds differ only in byte 4.
            If (head(0) = 71 And head(1) = 73 And head(2) = 70 And head(4) = 57) Then Return ImageForm.GIF89
            If (head(0) = 71 And head(1) = 73 And head(2) = 70 And head(4) = 55) Then Return ImageForm.GIF87
            If (head(0) = 137 And head(1) = 80) Then Return ImageForm.PNG
            If (head(0) = 73 And head(1) = 73) Then Return ImageForm.TIFF
            If (head(0) = 77 And head(1) = 77) Then Return ImageForm.TIFF
            If (head(2) = 1 And head(4) = 1) Then Return ImageForm.ICO
            If (head(2) = 2 And head(4) = 1) Then Return ImageForm.CUR
            If (head(0) = 82 And head(1) = 73 And head(2) = 70 And head(3) = 70) Then Return ImageForm.ANI
            If (head(2) = 2 And head(4) = 0) Then Return ImageForm.TGA_Normal
            If (head(2) = 16 And head(4) = 0) Then Return ImageForm.TGA_RLE
            If (head(0) = 10) Then Return ImageForm.PCX
            Return ImageForm.Other
        End If
        Return ImageForm.FileError
    End Function


#Region "LoadDiagnosis"

    ''' <summary>
    ''' Reads the first line as an integer into iAlgorithmVersion; a missing file or a non-numeric
    ''' line shows a message and returns False.
    ''' </summary>
    Public Function GetDisgnosisVersion(ByVal szPathstring As String) As Boolean
        Dim reader As StreamReader
        If File.Exists(szPathstring) Then
            Try
                reader = File.OpenText(szPathstring)
                iAlgorithmVersion = CInt(reader.ReadLine)

                Return True
            Catch ex As Exception
                MsgBox(ex.Message.ToString, MsgBoxStyle.MsgBoxHelp, "OnExeInspectProject_Error")
                Return False
            Finally
                reader.Close()
            End Try
        Else
            MsgBox("配置文件不存在，请联系管理员配置检查项目", MsgBoxStyle.MsgBoxHelp, "OnExeInspectProject_Error")
            Return False

        End If
    End Function

#End Region

#End Region

#Region "生成验证码"

    ''' <summary>
    ''' Each digit draws four random bytes from the cryptographic generator and keeps their unsigned
    ''' value mod 10; a length of 0 or less returns an empty string.
    ''' </summary>
    Public Function CreateValidateCode(ByVal length As Integer) As String
        Dim loopchar As Integer
        Dim temp As New RNGCryptoServiceProvider
        Dim randomBytes(3) As Byte
        Dim code As String = [String].Empty
        For loopchar = 1 To length
            temp.GetBytes(randomBytes)
            code += (BitConverter.ToUInt32(randomBytes, 0) Mod 10UI).ToString
        Next
        Return code
    End Function

#End Region
#Region "生成MD5加密密码"

    ''' <summary>
    ''' Hashes the UTF-16 little-endian bytes of myString, not UTF-8, so text hashed elsewhere must
    ''' use the same encoding to match. Returns 32 lowercase hex characters, two per byte through
    ''' 'x2'.
    ''' </summary>
    Public Shared Function GetMd5(ByVal myString As String) As String
        Dim md5Csp As New MD5CryptoServiceProvider()
        Dim result, chineastring As Byte()
        chineastring = Encoding.Unicode.GetBytes(myString)
        result = md5Csp.ComputeHash(chineastring)
        Dim myresult As String = Nothing
        For i As Integer = 0 To result.Length - 1
            myresult += result(i).ToString("x2")
        Next
        Return myresult
    End Function

#End Region

#Region "发送手机验证码"

    ''' <summary>
    ''' Sends vcode to mobile as a template SMS request posted by HttpPost; the response is not
    ''' examined.
    ''' </summary>
    Public Shared Sub SendSMS(ByVal mobile As String, ByVal vcode As String)

        Dim apikey As String = "YOUR_APIKEY" '修改为您的APIKEY
        Dim tpl_id As Integer = 2945674

        Dim uri As String

        Dim data As String

        mobile = System.Web.HttpUtility.UrlEncode(mobile, System.Text.Encoding.UTF8)

        ' tpl_value is itself a form-encoded 'key=value' list, so key and value are encoded first
        ' and the pair is encoded again to travel as one field; e.g. vcode 1234 becomes
        ' '%23code%23=1234' and then '%2523code%2523%3d1234'.
        Dim cn As String = System.Web.HttpUtility.UrlEncode(System.Web.HttpUtility.UrlEncode("#code#", System.Text.Encoding.UTF8) & "=" & System.Web.HttpUtility.UrlEncode(vcode, System.Text.Encoding.UTF8), System.Text.Encoding.UTF8)

        uri = "https://sms.yunpian.com/v2/sms/tpl_single_send.json"

        data = "apikey=" & apikey & "&mobile=" & mobile & "&tpl_id=" & tpl_id.ToString() & "&tpl_value=" & cn
        HttpPost(uri, data)

    End Sub


#End Region
#Region "http://sendsms.yunpian.com/post_json.php"
    ''' <summary>
    ''' Posts postDataStr as a UTF-8 form body; the response and any error body are read and
    ''' discarded. Failures while opening or writing the request stream happen before Try and
    ''' propagate to the caller.
    ''' </summary>
    Public Shared Sub HttpPost(ByVal Url As String, ByVal postDataStr As String)

        Dim postData As Byte() = System.Text.Encoding.UTF8.GetBytes(postDataStr)

        Dim request As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)

        request.Method = "POST"

        request.ContentType = "application/x-www-form-urlencoded"

        ' ContentLength is the byte count after UTF-8 encoding, which differs from the string
        ' length for non-ASCII text.
        request.ContentLength = postData.Length

        Dim myRequestStream As Stream = request.GetRequestStream()

        myRequestStream.Write(postData, 0, postData.Length)

        myRequestStream.Close()

        Try

            Dim myResponse As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)

            Dim myStreamReader As New StreamReader(myResponse.GetResponseStream(), System.Text.Encoding.UTF8)

            Dim retString As String = myStreamReader.ReadToEnd()

            myStreamReader.Close()

        Catch ex As WebException

            ' Only WebException is caught, and its text goes to the console.
            Console.Write(ex.Message & ex.ToString())

            If ex.Response IsNot Nothing Then
                Dim stream As Stream = ex.Response.GetResponseStream()

                Dim streamReader As New StreamReader(stream, System.Text.Encoding.UTF8)

                Dim HtmlPagestr As String = streamReader.ReadToEnd() '拿到错误的内容

                streamReader.Close() '关闭流，释放资源
            End If

        End Try

    End Sub

#End Region
#Region "组合前端用户密码"

    ''' <summary>
    ''' Lowercasing the username makes names case-insensitive while passwords stay case-sensitive; a
    ''' fixed string sits between the two before hashing with GetMd5.
    ''' </summary>
    Public Function GetPassword(ByVal username As String, ByVal password As String) As String
        Return GetMd5(username.ToLower() & "dalveria" & password)

    End Function

#End Region
#Region "取代输入字符为记录集允许字符;防止注入攻击"

    ''' <summary>
    ''' Doubles single quotes for use inside SQL string literals and escapes &amp;, &lt; and &gt;
    ''' for HTML; &amp; is replaced before &lt; and &gt; so the new entities are not escaped again.
    ''' Example: a&lt;b's becomes a&amp;lt;b''s. Nothing returns an empty string.
    ''' </summary>
    Public Function GetSqlString(ByVal sqlstr As String) As String
        If sqlstr Is Nothing Then Return ""
        sqlstr = sqlstr.Replace("'", "''")
        sqlstr = sqlstr.Replace("&", "&amp;")
        sqlstr = sqlstr.Replace("<", "&lt;")
        sqlstr = sqlstr.Replace(">", "&gt;")
        Return sqlstr
    End Function

#End Region
#Region "标定系数"

    ''' <summary>
    ''' Only for one serial number: fData is turned back into the raw count with the inverse of the
    ''' ExplainDataGAP24A conversion and compared with channel i's idle value for the device
    ''' description, nudging the index by 0.003. Example: 1.0 with the count above idle gives 1.003.
    ''' The parameter is ByVal, so the caller's stored index is not changed.
    ''' </summary>
    Public Function GetCalibrationIndex(ByVal i As Integer, ByVal fCalibrationIndex As Single, ByVal fData As Single) As Single
        If FT_Serial_Number = "MDM-A1-232R" Then

            Dim ipresure As Integer = 0
            ' Descriptions other than the two listed leave ipresure 0, so any positive count
            ' raises the index.
            If FT_Description = "GAP-24A" Then
                ipresure = GAP24AIdlingParams(i)
            ElseIf FT_Description = "GAP-08A" Then
                ipresure = GAP08AIdlingParams(i)
            End If

            If fData * 93.55 + 13800 > ipresure Then
                fCalibrationIndex += 0.003
            Else
                fCalibrationIndex -= 0.003
            End If
        End If
        ' A zero index becomes 1, so callers dividing by the result never divide by zero.
        If fCalibrationIndex = 0 Then fCalibrationIndex = 1
        Return fCalibrationIndex
    End Function

#End Region

End Class
