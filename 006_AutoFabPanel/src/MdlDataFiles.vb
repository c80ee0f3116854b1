Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Stands in for the set-up that put the plug-in's data beside the job work folder
''' (MDL_GetCurPath): AutoFabPanel\DBB\autopanel.mdb, made here from the schema and the "default"
''' record shipped in this assembly (DBB\autopanel.sql, run through the OleDb stand-in), and the
''' text files the dialogs read in AutoFabPanel\txt, and the custom-shape folders the shape dialogs
''' list. Only what is absent is made.
''' </summary>
Module MdlDataFiles

    Public Sub MDL_MakeDataFiles(ByVal sparent As String)
        Dim stxt As String = sparent & "AutoFabPanel\txt\"
        Directory.CreateDirectory(sparent & "AutoFabPanel\DBB")
        Directory.CreateDirectory(stxt)

        ' "AUTO": the language follows the UI culture (MDL_IsEngLang).
        If Not File.Exists(stxt & "scriptlang.ini") Then File.WriteAllText(stxt & "scriptlang.ini", "language=AUTO" & vbCrLf)
        ' The process and colour lists, one name a line, under the file names both languages ask for.
        For Each sname As String In New String() {"process", "製程"}
            If Not File.Exists(stxt & sname & ".txt") Then File.WriteAllLines(stxt & sname & ".txt", New String() {"HASL", "ENIG", "OSP", "Immersion Silver", "Immersion Tin"})
        Next
        For Each sname As String In New String() {"color", "顏色"}
            If Not File.Exists(stxt & sname & ".txt") Then File.WriteAllLines(stxt & sname & ".txt", New String() {"GREEN", "BLACK", "BLUE", "RED", "WHITE", "YELLOW"})
        Next

        ' The folders the rivet, target and check-line dialogs list, in the custom-shape tree the lookup falls
        ' back to (no autofabpanel\customshape: 板框程式工具\特殊形狀); the shapes in them are the user's own.
        Directory.CreateDirectory(MDL_GetMaoShapeFolder())
        Directory.CreateDirectory(MDL_GetTGShapeFolder())
        Directory.CreateDirectory(MDL_GetCheckLineShapeFolder())

        Dim sdb As String = sparent & "AutoFabPanel\DBB\autopanel.mdb"
        If File.Exists(sdb) Then Exit Sub
        Dim ssql As String
        Using sr As New StreamReader(GetType(MdlDataFiles).Assembly.GetManifestResourceStream("AutoFabPanel.autopanel.sql"))
            ssql = sr.ReadToEnd()
        End Using
        ' An empty file is an empty database to the stand-in; the script then makes the tables.
        File.WriteAllBytes(sdb, New Byte() {})
        Try
            Using cn As New OleDbConnection("Data Source=" & sdb)
                cn.Open()
                Using cmd As New OleDbCommand(ssql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch
            File.Delete(sdb)
            Throw
        End Try
    End Sub

End Module
