' Stand-in for the maker's common database class (clsCommDB): settings file, connection, system date,
' log, messages and the CSV read/write dialogs. Connects to the PostgreSQL stand-in of stubs/db.
Imports System.IO
Imports System.Xml.Serialization
Imports Npgsql

Namespace clsCommDB

    Public Class mclsCommDB

        ''' <summary>初期設定ファイル(INI\初期設定.xml)の内容</summary>
        Public Structure udt初期設定
            Dim Xml会社 As String
            Dim Xml店舗 As String
            Dim Xml名称 As String
            Dim Xml端末 As String
            Dim Xml端末名称 As String
            Dim Xml担当者 As String
            Dim Xml複数起動 As String
            Dim Xmlオラクル As String
            Dim XmlCSV_READ_PATH As String
            Dim XmlCSV_READ_PATHLast As String
            Dim XmlCSV_READ_Last As String
            Dim XmlCSV_WRITE_PATH As String
            Dim XmlCSV_WRITE_PATHLast As String
            Dim XmlCSV_WRITE_Last As String
            Dim XmlEXCEL_PATH As String
            Dim XmlPDF_PATH As String
            Dim XmlLOG_PATH As String
            Dim XmlLOG As String
            Dim Xml端末Level As String
            Dim Xml担当Level As String
            Dim XmlメンテMode As String
            Dim Xml実行チェック As String
            Dim XmlSuperPassWord As String
            Dim XmlPrintNo As String
            Dim Xml検索 As String
            Dim Xml処理店舗 As String
            Dim Xmlプリンター As String
            Dim Xml週開始曜日 As String
            Dim Xml下代表示 As String
            Dim XmlTotalPage As String
            Dim XmlSYS_TYPE As String
            Dim Xml社内TS As String
            Dim XmlSYSTEM_DIR As String
        End Structure

        Public Const INI_FILE As String = "INI\初期設定.xml"

        Public mstrPATH As String
        Public Xml初期設定 As udt初期設定
        Public gintSYS_TYPE As Integer
        Public gint社内TS As Integer
        Public mstrSYSTEM_DIR As String
        Public mcnnMate As NpgsqlConnection

        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String

        Public mstrCSV_Read_Title As String
        Public mstrCSV_Read_Path As String
        Public mstrCSV_Raed_Name As String
        Public mstrCSV_Read_File_Name As String
        Public mintCSV_Read_Status As Integer

        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        Private ReadOnly mSerializer As New XmlSerializer(GetType(udt初期設定))

        Private Function IniFile() As String
            Return Path.Combine(mstrPATH, INI_FILE.Replace("\", Path.DirectorySeparatorChar))
        End Function

        ''' <summary>Reads the settings file; folders given relative to the program are made absolute.</summary>
        Public Function pfc共通開始() As Boolean
            Try
                Using sr As New StreamReader(IniFile())
                    Xml初期設定 = CType(mSerializer.Deserialize(sr), udt初期設定)
                End Using
                With Xml初期設定
                    .XmlCSV_READ_PATH = FullPath(.XmlCSV_READ_PATH)
                    .XmlCSV_READ_PATHLast = FullPath(.XmlCSV_READ_PATHLast)
                    .XmlCSV_WRITE_PATH = FullPath(.XmlCSV_WRITE_PATH)
                    .XmlCSV_WRITE_PATHLast = FullPath(.XmlCSV_WRITE_PATHLast)
                    .XmlEXCEL_PATH = FullPath(.XmlEXCEL_PATH)
                    .XmlPDF_PATH = FullPath(.XmlPDF_PATH)
                    .XmlLOG_PATH = FullPath(.XmlLOG_PATH)
                    .XmlSYSTEM_DIR = FullPath(.XmlSYSTEM_DIR)
                    gintSYS_TYPE = CInt(Val(.XmlSYS_TYPE))
                    gint社内TS = CInt(Val(.Xml社内TS))
                    mstrSYSTEM_DIR = .XmlSYSTEM_DIR
                End With
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Function FullPath(ByVal strPath As String) As String
            If String.IsNullOrEmpty(strPath) Then Return strPath
            Return Path.GetFullPath(Path.Combine(mstrPATH, strPath))
        End Function

        ''' <summary>Writes the settings back into the settings file.</summary>
        Public Sub psb共通終了()
            Using sw As New StreamWriter(IniFile(), False)
                mSerializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New NpgsqlConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                psbログ出力ERR_LOG("clsCommDB", "DB接続エラー", ex)
                Return False
            End Try
        End Function

        Public Sub pfcGetSysdate()
            Dim dtb As DataTable = Query(mcnnMate, "SELECT to_char(now(),'YYYYMMDD') AS d, to_char(now(),'HH24MISS') AS t")
            mintSYSDATE = CInt(dtb.Rows(0)("d"))
            mintSYSDATE_Time = CInt(dtb.Rows(0)("t"))
        End Sub

        ''' <summary>Message intFrom (to intTo) from the message table into mstrMsg_1.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Try
                Dim dtb As DataTable = Query(mcnnMate, "SELECT msg FROM msg WHERE no BETWEEN @p0 AND @p1 ORDER BY no", intFrom, intTo)
                If dtb.Rows.Count = 0 Then Return False
                mstrMsg_1 = CStr(dtb.Rows(0)("msg"))
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub psbログ出力(ByVal strMsg As String)
            WriteLog(strMsg)
        End Sub

        Public Sub psbログ出力ERR_LOG(ByVal strPGM As String, ByVal strMsg As String, Optional ByVal ex As Exception = Nothing)
            WriteLog("ERR," & strPGM & "," & strMsg & If(ex Is Nothing, "", "," & ex.Message))
        End Sub

        Private Sub WriteLog(ByVal strLine As String)
            Dim strDir As String = If(String.IsNullOrEmpty(Xml初期設定.XmlLOG_PATH), mstrPATH, Xml初期設定.XmlLOG_PATH)
            Try
                Directory.CreateDirectory(strDir)
                File.AppendAllText(Path.Combine(strDir, Format(Now, "yyyyMMdd") & ".log"),
                                   Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strLine & vbNewLine)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>Status 0 done, 1 error, 2 cancelled. A name without wildcard is taken without asking.</summary>
        Public Function pfcCSV_READ_Main() As Boolean
            mintCSV_Read_Status = 1
            Try
                If mstrCSV_Raed_Name.IndexOfAny("*?".ToCharArray) < 0 Then
                    mstrCSV_Read_File_Name = Path.Combine(mstrCSV_Read_Path, mstrCSV_Raed_Name)
                    If File.Exists(mstrCSV_Read_File_Name) Then mintCSV_Read_Status = 0
                Else
                    Using dlg As New OpenFileDialog
                        dlg.Title = mstrCSV_Read_Title
                        dlg.InitialDirectory = mstrCSV_Read_Path
                        dlg.Filter = "CSVファイル|" & mstrCSV_Raed_Name & ";" & LCase(mstrCSV_Raed_Name) & "|すべて|*.*"
                        If dlg.ShowDialog() = DialogResult.OK Then
                            mstrCSV_Read_File_Name = dlg.FileName
                            mintCSV_Read_Status = 0
                        Else
                            mintCSV_Read_Status = 2
                        End If
                    End Using
                End If
            Catch ex As Exception
                mintCSV_Read_Status = 1
            End Try
            Return mintCSV_Read_Status = 0
        End Function

        ''' <summary>Save dialog; the extension mstrCSV_Write_Filter_Chk is added when missing.</summary>
        Public Function pfcCSV_Write_Main() As Boolean
            mintCSV_Write_Status = 1
            Try
                Using dlg As New SaveFileDialog
                    dlg.Title = mstrCSV_Write_Title
                    dlg.InitialDirectory = mstrCSV_Write_Path
                    dlg.FileName = mstrCSV_Write_Name
                    dlg.Filter = mstrCSV_Write_Filter
                    If dlg.ShowDialog() = DialogResult.OK Then
                        mstrCSV_Write_File_Name = dlg.FileName
                        If Not Path.GetExtension(mstrCSV_Write_File_Name).Equals(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                            mstrCSV_Write_File_Name &= LCase(mstrCSV_Write_Filter_Chk)
                        End If
                        mstrCSV_Write_Path = Path.GetDirectoryName(mstrCSV_Write_File_Name)
                        mintCSV_Write_Status = 0
                    Else
                        mintCSV_Write_Status = 2
                    End If
                End Using
            Catch ex As Exception
                mintCSV_Write_Status = 1
            End Try
            Return mintCSV_Write_Status = 0
        End Function

        ''' <summary>Writes (blnAppend False: starts) one line of mstrCSV_Write_File_Name.</summary>
        Public Function pfcCSV_Write_Item(ByVal strPGM As String, ByVal blnAppend As Boolean, ByVal strLine As String) As Boolean
            Try
                Directory.CreateDirectory(Path.GetDirectoryName(mstrCSV_Write_File_Name))
                ' The system encoding, without the byte order mark Mono's UTF-8 default would add.
                Dim enc As System.Text.Encoding = System.Text.Encoding.Default
                If enc.CodePage = 65001 Then enc = New System.Text.UTF8Encoding(False)
                Using sw As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, enc)
                    If strLine.EndsWith(vbNewLine) Then sw.Write(strLine) Else sw.WriteLine(strLine)
                End Using
                Return True
            Catch ex As Exception
                psbログ出力ERR_LOG(strPGM, "CSV書込エラー", ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
