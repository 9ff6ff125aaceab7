Imports Oracle.DataAccess.Client

Namespace clsCommDB

    ''' <summary>端末設定ファイル（INI\WELVOLOR_MATE.xml）の内容。読込むまで各項目は Nothing。</summary>
    <System.Xml.Serialization.XmlRoot("WELVOLOR_MATE")>
    Public Class XmlData初期設定
        ''' <summary>
        ''' XmlSerializer maps each public field to an element of the same name, so renaming a field
        ''' stops existing files from filling it; elements missing from the file leave the field
        ''' Nothing.
        ''' </summary>
        Public Xml会社 As String
        Public Xml店舗 As String
        Public Xml名称 As String
        Public Xml端末 As String
        Public Xml端末名称 As String
        Public Xml担当者 As String
        Public Xml複数起動 As String
        Public Xmlオラクル As String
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
        Public Xml処理店舗 As String
    End Class

    ''' <summary>共通処理：端末設定、DB 接続、システム日付、ログ、メッセージ、CSV 選択。</summary>
    Public Class mclsCommDB

        Public Xml初期設定 As New XmlData初期設定
        ''' <summary>
        ''' Must be set before pfc共通開始, which appends the INI folder and file name to it.
        ''' </summary>
        Public mstrPATH As String
        Public mcnnMate As New OracleConnection

        ''' <summary>
        ''' Both are filled by pfcGetSysdate from the database clock; as integers, times lose
        ''' leading zeros, e.g. 09:30:05 becomes 93005.
        ''' </summary>
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer

        Public gintSYS_TYPE As Integer
        Public mstrSYSTEM_DIR As String = ""

        Public mstrMsg_1 As String

        'CSV 読込ダイアログ
        Public mstrCSV_Read_Path As String
        Public mstrCSV_Raed_Name As String
        Public mstrCSV_Read_Title As String
        Public mstrCSV_Read_File_Name As String
        ''' <summary>
        ''' 0 after a file is chosen, 1 after the dialog is cancelled.
        ''' </summary>
        Public mintCSV_Read_Status As Integer

        Private Const mstrINI_NAME As String = "\INI\WELVOLOR_MATE.xml"
        ''' <summary>
        ''' Stays Nothing until a read succeeds, and VB treats Nothing as equal to "", so psb共通終了
        ''' writes nothing after a failed start.
        ''' </summary>
        Private mstrINI_File As String

        ''' <summary>端末設定ファイルを読込む。読めないときは False。</summary>
        Public Function pfc共通開始() As Boolean
            Dim strFile As String = mstrPATH & mstrINI_NAME
            Try
                Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(XmlData初期設定))
                Using sr As New System.IO.StreamReader(strFile)
                    ' The object is replaced only after Deserialize succeeds, so with a missing
                    ' file or bad XML the previous Xml初期設定 stays and False is returned.
                    Xml初期設定 = CType(ser.Deserialize(sr), XmlData初期設定)
                End Using
            Catch ex As Exception
                Return False
            End Try
            mstrINI_File = strFile
            Return True
        End Function

        ''' <summary>端末設定を読込んだファイルへ書き戻す。</summary>
        Public Sub psb共通終了()
            If mstrINI_File = "" Then Exit Sub
            Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(XmlData初期設定))
            ' False overwrites the file; it is rebuilt from the fields alone, so elements this
            ' class does not declare are not written back.
            Using sw As New System.IO.StreamWriter(mstrINI_File, False)
                ser.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Xmlオラクル の接続文字列で mcnnMate を開く。失敗は False。</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

        ''' <summary>DB の日付・時刻を mintSYSDATE（yyyyMMdd）、mintSYSDATE_Time（HHmmss）へ。</summary>
        Public Sub pfcGetSysdate()
            ' The 14-character result is split into its first 8 and last 6 characters; there is no
            ' Try here, so a closed connection or query error reaches the caller.
            Using cmd As New OracleCommand("SELECT TO_CHAR(CURRENT_TIMESTAMP, 'YYYYMMDDHH24MISS') FROM DUAL", mcnnMate)
                Dim strNow As String = CStr(cmd.ExecuteScalar())
                mintSYSDATE = CInt(strNow.Substring(0, 8))
                mintSYSDATE_Time = CInt(strNow.Substring(8, 6))
            End Using
        End Sub

        ''' <summary>XmlLOG_PATH のログファイル（XmlLOG、既定 WELVOLOR_MATE.log）へ日時付きで 1 行追加。</summary>
        Public Sub psbログ出力(ByVal strText As String)
            With Xml初期設定
                Dim strName As String = If(String.IsNullOrEmpty(.XmlLOG), "WELVOLOR_MATE.log", .XmlLOG)
                Try
                    ' A Nothing XmlLOG_PATH makes Path.Combine throw, so the line is dropped by
                    ' the Catch; the timestamp comes from the local clock, not mintSYSDATE.
                    System.IO.File.AppendAllText(System.IO.Path.Combine(.XmlLOG_PATH, strName),
                                                 Now.ToString("yyyy/MM/dd HH:mm:ss") & "," & strText & vbCrLf)
                Catch ex As Exception
                    'ログが書けなくても処理は続ける
                End Try
            End With
        End Sub

        ''' <summary>メッセージマスターの本文を mstrMsg_1 へ。無いときは False。</summary>
        Public Function FncGET_MSG(ByVal intMain As Integer, ByVal intSub As Integer) As Boolean
            ' Cleared first so a False result leaves it empty.
            mstrMsg_1 = ""
            Using cmd As New OracleCommand("SELECT MSG1 FROM M_MSG WHERE MAIN = :MAIN AND SUB = :SUB", mcnnMate)
                ' ODP.NET binds by position unless BindByName is set, so parameters are added in
                ' the order their placeholders appear.
                cmd.Parameters.Add("MAIN", intMain)
                cmd.Parameters.Add("SUB", intSub)
                Dim obj As Object = cmd.ExecuteScalar()
                ' A missing row gives Nothing and a NULL MSG1 gives DBNull; both count as not
                ' found.
                If obj Is Nothing OrElse IsDBNull(obj) Then Return False
                mstrMsg_1 = CStr(obj)
            End Using
            Return True
        End Function

        ''' <summary>CSV ファイル選択。選ばれたら mintCSV_Read_Status = 0、mstrCSV_Read_File_Name に名前。</summary>
        Public Sub pfcCSV_READ_Main()
            Using ofd As New OpenFileDialog
                With ofd
                    ' The Filter pairs the display text with every letter-case variant of
                    ' mstrCSV_Raed_Name: for "*.csv" the Aggregate starts from one empty string
                    ' and doubles the list per letter, giving 8 patterns, while duplicates from
                    ' non-letters are removed by Distinct; a second entry lists all files.
                    .InitialDirectory = mstrCSV_Read_Path
                    ' 名前の英字の大小すべての組合せを並べる（Windows は大小を問わず合わせ、Linux は区別する）
                    .Filter = mstrCSV_Raed_Name & "|" & String.Join(";", mstrCSV_Raed_Name.Aggregate({""}.AsEnumerable(),
                        Function(lst, c) lst.SelectMany(Function(s) {s & Char.ToUpper(c), s & Char.ToLower(c)}).Distinct())) & "|*.*|*.*"
                    .Title = mstrCSV_Read_Title
                    ' A name containing a wildcard is not preset as the file name.
                    If InStr(mstrCSV_Read_File_Name, "*") = 0 Then .FileName = mstrCSV_Read_File_Name
                    If .ShowDialog() = DialogResult.OK Then
                        mstrCSV_Read_File_Name = .FileName
                        mintCSV_Read_Status = 0
                    Else
                        mintCSV_Read_Status = 1
                    End If
                End With
            End Using
        End Sub

    End Class

End Namespace
