Imports HostStandIn

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The job the tests run on: data/panel.xml (the host's sample job, its drill layer named DRL...)
''' in a folder of its own under a per-run temp folder. 006 keeps the folder above the job's
''' (where its data folder AutoFabPanel lives) for the whole process, so every test uses that one
''' folder; FreshDb removes the database so 006 makes it anew.
''' </summary>
Friend Module TestJob

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "afp-tests-" & Process.GetCurrentProcess().Id)

    Public ReadOnly Property DbFile As String
        Get
            Return Path.Combine(Root, "AutoFabPanel", "DBB", "autopanel.mdb")
        End Get
    End Property

    ''' <summary>Loads the job into the host's board, edit (if given) changing its XML first.</summary>
    Public Sub Load(Optional edit As Func(Of String, String) = Nothing)
        Dim dir As String = Path.Combine(Root, "job")
        Directory.CreateDirectory(dir)
        Dim xml As String = File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(TestJob).Assembly.Location), "data", "panel.xml"))
        If edit IsNot Nothing Then xml = edit(xml)
        File.WriteAllText(Path.Combine(dir, "panel.xml"), xml)
        Board.Load(Path.Combine(dir, "panel.xml"))
    End Sub

    Public Sub FreshDb()
        If File.Exists(DbFile) Then File.Delete(DbFile)
    End Sub

    ''' <summary>
    ''' A connection to the job's database. Late bound: the connection type is the OleDb stand-in's,
    ''' compiled into AutoFabPanel under System.Data's own names.
    ''' </summary>
    Public Function OpenDb() As Object
        Dim cn As Object = Activator.CreateInstance(GetType(Global.AutoFabPanel.ClsEntry).Assembly.GetType("System.Data.OleDb.OleDbConnection"))
        cn.ConnectionString = "Data Source=" & DbFile
        cn.Open()
        Return cn
    End Function

    Public Function Query(sql As String) As List(Of Object())
        Dim rows As New List(Of Object())
        Dim cn As Object = OpenDb()
        Try
            Dim cmd As Object = Activator.CreateInstance(GetType(Global.AutoFabPanel.ClsEntry).Assembly.GetType("System.Data.OleDb.OleDbCommand"), sql, cn)
            Dim rd As Object = cmd.ExecuteReader()
            While rd.Read()
                Dim row(rd.FieldCount - 1) As Object
                rd.GetValues(row)
                rows.Add(row)
            End While
            rd.Close()
        Finally
            cn.Close()
        End Try
        Return rows
    End Function

    Public Sub Exec(sql As String)
        Dim cn As Object = OpenDb()
        Try
            Dim cmd As Object = Activator.CreateInstance(GetType(Global.AutoFabPanel.ClsEntry).Assembly.GetType("System.Data.OleDb.OleDbCommand"), sql, cn)
            cmd.ExecuteNonQuery()
        Finally
            cn.Close()
        End Try
    End Sub

End Module
