Imports System.Data.OracleClient
Imports System.Xml.Serialization

Namespace Global.clsCommDB

    ''' <summary>
    ''' 共通処理クラス: settings file, database connection, messages and the CSV/PDF file dialog.
    ''' </summary>
    Public Class mclsCommDB

        ''' <summary>
        ''' Folder that holds the settings file and the database. The paths added to it start with a
        ''' backslash, so this value must not end in one, e.g. C:\App + \INI\初期設定.xml.
        ''' </summary>
        Public mstrPATH As String                   'アプリケーションパス
        ''' <summary>
        ''' Created without a connection string. pfcDBOpen sets the string and opens it, and every
        ''' SQL method below runs on it.
        ''' </summary>
        Public mcnnMate As New OracleConnection     'オラクル接続
        ''' <summary>
        ''' pfc共通開始 replaces it as a whole and psb共通終了 writes it back. Until a read succeeds, every
        ''' field of the object is Nothing.
        ''' </summary>
        Public Xml初期設定 As New XmlIniData          '初期設定ファイルの内容
        ''' <summary>
        ''' Set by pfcGetSysdate from the database clock, e.g. 20261210.
        ''' </summary>
        Public mintSYSDATE As Integer               'yyyyMMdd
        Public mintSYSDATE_Time As Integer          'HHmmss
        ''' <summary>
        ''' Holds the text of the last message FncGET_MSG found. A miss leaves the earlier text
        ''' here.
        ''' </summary>
        Public mstrMsg_1 As String                  'メッセージ
        ''' <summary>
        ''' Loaded from XmlPrintSEQ at start, raised by one for each report in mFrmRptPrint, and
        ''' saved back by psb共通終了.
        ''' </summary>
        Public mintPrintSEQ_999 As Integer          '印刷連番

        ''' <summary>
        ''' Inputs to pfcCSV_Write_Main: the dialog title, the starting folder, the proposed file
        ''' name and the filter.
        ''' </summary>
        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        ''' <summary>
        ''' This extension is appended when the chosen name does not already end with it. The
        ''' comparison ignores case.
        ''' </summary>
        Public mstrCSV_Write_Filter_Chk As String
        ''' <summary>
        ''' Full path picked in the dialog. pfcCSV_Write_Item writes to it and mFrmRptPrint exports
        ''' PDF to it.
        ''' </summary>
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer      '0:選択 9:キャンセル

        ''' <summary>
        ''' Relative to mstrPATH. It is read and written whole, in Shift_JIS.
        ''' </summary>
        Private mstr初期設定_File As String = "\INI\初期設定.xml"
        Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        ''' <summary>
        ''' One serializer for XmlIniData serves both the read and the write.
        ''' </summary>
        Private serializer As New XmlSerializer(GetType(XmlIniData))

        '############################################################################
        '#　機能： 共通開始（初期設定ファイル読込）
        '#　戻値： True = 正常　False = 読めない
        '############################################################################
        Public Function pfc共通開始(ByVal objForm As Object) As Boolean
            ' Any failure, such as a missing file or bad XML, returns False. Xml初期設定 then keeps
            ' its earlier value, because the assignment is skipped.
            Try
                Using sr As New System.IO.StreamReader(mstrPATH & mstr初期設定_File, Shift_JIS)
                    Xml初期設定 = CType(serializer.Deserialize(sr), XmlIniData)
                End Using
                ' Val takes the leading number of the stored text, so "12" becomes 12.
                mintPrintSEQ_999 = Val(Xml初期設定.XmlPrintSEQ)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        '############################################################################
        '#　機能： 共通終了（初期設定ファイル書込）
        '############################################################################
        Public Sub psb共通終了()
            ' The whole object is serialized, so the other settings go back as they were read and
            ' only the print sequence changes.
            Xml初期設定.XmlPrintSEQ = Format(mintPrintSEQ_999, "0")
            ' False overwrites the file instead of appending. No Try is used here, so a write
            ' failure reaches the caller.
            Using sw As New System.IO.StreamWriter(mstrPATH & mstr初期設定_File, False, Shift_JIS)
                serializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        '############################################################################
        '#　機能： データベース接続（初期設定のXmlDBに名前のあるデータベース）
        '############################################################################
        Public Function pfcDBOpen() As Boolean
            Try
                ' XmlDB is relative to mstrPATH: with C:\App and data\main.db the source becomes
                ' C:\App\data\main.db.
                mcnnMate.ConnectionString = "Data Source=" & mstrPATH & "\" & Xml初期設定.XmlDB
                ' Opening a connection that is already open throws, and the Catch turns that into
                ' False.
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        '############################################################################
        '#　機能： データベースの日時取得
        '############################################################################
        Public Sub pfcGetSysdate()
            Dim cmd As New OracleCommand("SELECT strftime('%Y%m%d%H%M%S', 'now', 'localtime')", mcnnMate)
            ' The format string yields 14 digits, yyyyMMddHHmmss, e.g. 20261210153045, which is
            ' split into 20261210 and 153045.
            Dim strNow As String = CStr(cmd.ExecuteScalar())
            mintSYSDATE = CInt(strNow.Substring(0, 8))
            mintSYSDATE_Time = CInt(strNow.Substring(8, 6))
        End Sub

        '############################################################################
        '#　機能： メッセージ取得　（mstrMsg_1へ）
        '#　戻値： True = 有り　False = 無し
        '############################################################################
        Public Function FncGET_MSG(ByVal intNO As Integer, ByVal lngSUB As Long) As Boolean
            ' The message number and sub-number are bound as parameters. Only the first row's
            ' MSG_TEXT is used.
            Dim cmd As New OracleCommand("SELECT MSG_TEXT FROM MSG WHERE MSG_NO = :NO AND MSG_SUB = :SUB", mcnnMate)
            cmd.Parameters.AddWithValue(":NO", intNO)
            cmd.Parameters.AddWithValue(":SUB", lngSUB)
            Dim objMsg As Object = cmd.ExecuteScalar()
            ' ExecuteScalar gives Nothing when no row matches.
            If objMsg Is Nothing Then
                Return False
            End If
            mstrMsg_1 = CStr(objMsg)
            Return True
        End Function

        '############################################################################
        '#　機能： 書出ファイル名の選択
        '############################################################################
        Public Sub pfcCSV_Write_Main()
            ' Using disposes the dialog whichever way it closes.
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If dlg.ShowDialog() = DialogResult.OK Then
                    mstrCSV_Write_File_Name = dlg.FileName
                    ' With Filter_Chk ".csv", "report" becomes "report.csv", while "REPORT.CSV"
                    ' stays as it is.
                    If Not mstrCSV_Write_File_Name.ToUpper.EndsWith(mstrCSV_Write_Filter_Chk.ToUpper) Then
                        mstrCSV_Write_File_Name = mstrCSV_Write_File_Name & mstrCSV_Write_Filter_Chk
                    End If
                    ' The folder is remembered so the next dialog opens where this file went.
                    mstrCSV_Write_Path = System.IO.Path.GetDirectoryName(mstrCSV_Write_File_Name)
                    mintCSV_Write_Status = 0
                Else
                    ' Cancel leaves mstrCSV_Write_File_Name unchanged, so callers must check this
                    ' status before writing.
                    mintCSV_Write_Status = 9
                End If
            End Using
        End Sub

        '############################################################################
        '#　機能： 書出 (False = 新規作成、そのまま　True = 追加、１行)
        '#　戻値： False = 書込エラー
        '############################################################################
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
            ' Any I/O error returns False instead of throwing.
            Try
                If blnAppend = True Then
                    ' Append mode adds a line break after each call and the new-file write adds
                    ' none, so a first line written with False needs its own break in strData.
                    System.IO.File.AppendAllText(mstrCSV_Write_File_Name, strData & vbCrLf, Shift_JIS)
                Else
                    ' Replaces any existing file.
                    System.IO.File.WriteAllText(mstrCSV_Write_File_Name, strData, Shift_JIS)
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        '初期設定ファイルのレイアウト
        Public Class XmlIniData
            ''' <summary>
            ''' XmlSerializer maps each public field to an element of the same name, so renaming a
            ''' field stops existing settings files from filling it.
            ''' </summary>
            Public Xml会社 As String
            Public Xml店舗 As String
            Public Xml名称 As String
            Public Xml端末 As String
            Public Xml端末名称 As String
            Public Xml担当者 As String
            Public Xml複数起動 As String
            Public Xmlオラクル As String
            ''' <summary>
            ''' pfcDBOpen joins this to mstrPATH with a backslash.
            ''' </summary>
            Public XmlDB As String     'データベース（スタートアップからの相対パス）
            Public XmlCSV_READ_PATH As String
            Public XmlCSV_READ_PATHLast As String
            Public XmlCSV_READ_Last As String
            Public XmlCSV_WRITE_PATH As String
            Public XmlCSV_WRITE_PATHLast As String
            Public XmlCSV_WRITE_Last As String
            Public XmlEXCEL_PATH As String
            Public XmlPDF_PATH As String
            Public XmlLOG_PATH As String
            Public XmlLOG As String
            Public Xml端末Level As String
            Public Xml担当Level As String
            Public XmlメンテMode As String
            Public Xml実行チェック As String
            Public XmlSuperPassWord As String
            Public XmlPrintNo As String
            Public Xml検索 As String
            Public Xml処理店舗 As String
            Public Xmlプリンター As String
            Public Xml週開始曜日 As String
            Public Xml下代表示 As String
            Public XmlTotalPage As String
            ''' <summary>
            ''' Text form of mintPrintSEQ_999. Val converts it on read and Format on write.
            ''' </summary>
            Public XmlPrintSEQ As String
        End Class

    End Class

End Namespace
