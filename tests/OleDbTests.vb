Imports System.Data.OleDb

' The database replacement's rules that the program's SQL rests on.
Public Class OleDbTests

    Private Function Folder() As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "gi" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    <Fact>
    Public Sub MissingFileFailsWithoutSchemaAndIsMadeFromOne()
        Dim strDir As String = Folder()
        Dim strFile As String = Path.Combine(strDir, "GI.mdb")
        Dim cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile)
        Assert.ThrowsAny(Of Exception)(Sub() cnn.Open())
        Assert.Equal(ConnectionState.Closed, cnn.State)
        Assert.False(File.Exists(strFile))

        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "GI.sql"), Path.Combine(strDir, "GI.sql"))
        cnn.Open()
        Using dr = New OleDbCommand("select shang from pz where 编号=1", cnn).ExecuteReader()
            Assert.True(dr.Read())
            Assert.Equal(2.0F, dr.GetValue(0))
        End Using
        cnn.Close()
        Assert.True(File.Exists(strFile))
    End Sub

    <Fact>
    Public Sub QuestionMarksBindByPosition()
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Study (操作名称, 病人编号, 操作编号) VALUES (?, ?, ?)", "食管测压", "p9", "10000")
            Using dr = New OleDbCommand("select 病人编号, 操作编号, 操作名称 from Study where 病人编号='P9'", cnn).ExecuteReader()
                Assert.True(dr.Read())
                Assert.Equal("p9", dr.GetValue(0))
                Assert.Equal("10000", dr.GetValue(1))
                Assert.Equal("食管测压", dr.GetValue(2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub JetFormatAlterColumnAndColumn4()
        Using cnn = NewDatabase()
            Dim strShort As String = Format(#1/5/2024#, "Short Date")
            Execute(cnn, "INSERT INTO Study (操作编号, 日期, 分析) VALUES ('1', ?, '是')", strShort)
            Using dr = New OleDbCommand("select Format(日期,'yyyy-MM-dd') from Study where Format(日期,'yyyy-MM-dd') BETWEEN '2024-01-01' and '2024-01-31'", cnn).ExecuteReader()
                Assert.True(dr.Read())
                Assert.Equal("2024-01-05", dr.GetValue(0))
            End Using
            Assert.Equal(0, New OleDbCommand("ALTER TABLE Patient ALTER COLUMN 年龄 Single", cnn).ExecuteNonQuery())
            Assert.ThrowsAny(Of Exception)(Function() New OleDbCommand("ALTER TABLE Patient ALTER COLUMN 年龄 text", cnn).ExecuteNonQuery())
            Execute(cnn, "alter table Eventlog add column 4 varchar(50)")
            Using dr = New OleDbCommand("select * from Eventlog", cnn).ExecuteReader()
                Assert.Equal("4", dr.GetName(3))
            End Using
        End Using
    End Sub

End Class
