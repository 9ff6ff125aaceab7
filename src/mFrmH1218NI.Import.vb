' Imports product codes from a user-chosen Shift_JIS CSV into the mrsSYOHN grid, and loads the
' form's setup data. 商品取込処理 gets a path from ShowFileDialog, merges the grid's rows with the
' file's codes, looks each new code up through gobjSyohn, rebuilds the grid and returns errors by
' CSV line. subXml_画面定義_Read deserializes the screen-definition XML and hands it to
' subXml_to_項目Data, which splits each item string through sub各項目定義変換処理 into mudt項目Data.
' subgstbTenpo_Get and subgdtbCheck_Set add columns to the shared gdtbTenpo and gdtbCheck tables,
' so each expects a table without those columns yet.
Partial Public Class mFrmH1218NI

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns Nothing when the dialog is cancelled or the file cannot be read, otherwise a
    ''' possibly empty error list, so callers must tell Nothing from an empty list.
    ''' </summary>
    Private Function 商品取込処理() As List(Of ErrorInfo)
        Dim ofdName As String = ShowFileDialog()
        If String.IsNullOrEmpty(ofdName) Then
            Return Nothing
        End If

        Dim lstSyohn As New List(Of SyohnInfo)
        Dim lstErr = New List(Of ErrorInfo)
        Dim lstData As New List(Of Syohn_Data)
        ' Stops at RowCount - 2, leaving out the last row, which the rebuild below always adds as
        ' an empty row; rows whose JAN is 0 are dropped.
        For intI As Integer = 0 To mrsSYOHN.RowCount - 2
            Dim udtWK_Syohn As Syohn_Data = Nothing
            Dim lngJan As Long = mrsSYOHN(intI, "JAN").Value
            If lngJan = 0 Then Continue For

            udtWK_Syohn.lngCD = mrsSYOHN(intI, "JAN").Value
            udtWK_Syohn.strSYOHNNM = mrsSYOHN(intI, "SYOHNNM").Value
            udtWK_Syohn.intBUMON = mrsSYOHN(intI, "BUMON").Value
            udtWK_Syohn.decDKIN = mrsSYOHN(intI, "DKINS").Value
            udtWK_Syohn.decUKIN = mrsSYOHN(intI, "UKINS").Value

            lstData.Add(udtWK_Syohn)
            lstSyohn.Add(New SyohnInfo(0, udtWK_Syohn.lngCD))
        Next intI

        Try
            Dim lineCount As Integer = 0
            ' Only the first field of each record is used as the product code; other fields are
            ' ignored.
            Using fields = New FileIO.TextFieldParser(ofdName, System.Text.Encoding.GetEncoding("Shift_JIS"))
                fields.SetDelimiters(",")
                While Not fields.EndOfData
                    Dim lngSyohnCd As Long
                    lineCount += 1
                    Dim currentFields = fields.ReadFields()
                    If currentFields.Length = 0 Then    ' データ無
                        lstErr.Add(New ErrorInfo(lineCount, "データ無"))
                    ElseIf Not Long.TryParse(currentFields(0), lngSyohnCd) Then
                        If lineCount <> 1 Then              ' １行目はタイトルとして読み飛ばすように
                            lstErr.Add(New ErrorInfo(lineCount, $"無効なデータ({currentFields(0)})"))
                        End If
                    ElseIf lngSyohnCd <= 0 Then
                        lstErr.Add(New ErrorInfo(lineCount, $"無効なデータ({lngSyohnCd})"))
                    ElseIf lstSyohn.Any(Function(x) x.SyohnCd = lngSyohnCd) Then
                        lstErr.Add(New ErrorInfo(lineCount, $"重複({lngSyohnCd})"))
                    Else
                        lstSyohn.Add(New SyohnInfo(lineCount, lngSyohnCd))
                    End If
                End While
            End Using
        Catch ex As Exception
            ' Any read failure aborts the whole import; nothing collected so far reaches the grid.
            MsgBox("ファイルの読込中に予期せぬ例外が発生しました。" & vbCrLf &
                   "処理を中止します。" & vbCrLf, MsgBoxStyle.OkOnly, "警告")
            gobjCommDB.psbログ出力($"{gstrPGMID},ファイル読込エラー({ofdName}),{ex.Message}")
            Return Nothing
        End Try

        For Each syohnInf In lstSyohn
            ' Codes that came from the grid keep their current name and amounts and are not looked
            ' up again.
            If syohnInf.Line = 0 Then Continue For

            ' Clearing the shared product object first keeps values from the previous code out of
            ' this lookup.
            gobjSyohn.sub商品_Clear_All()
            With gobjSyohn.mudtSYOHN(0)
                .mintKAISYA = gintIni会社
                .mintTENPO = mintTENPO
                .mlngCD = syohnInf.SyohnCd
                If gobjSyohn.fnc商品_get Then
                    Dim udtWK_Syohn As New Syohn_Data
                    udtWK_Syohn.lngCD = syohnInf.SyohnCd
                    udtWK_Syohn.strSYOHNNM = .mstrNM
                    udtWK_Syohn.intBUMON = .mintBUMON

                    ' With gintZeiHyoji 1, EffectiveUriTax 0 or 1 takes the S-suffixed amounts;
                    ' with any other gintZeiHyoji only EffectiveUriTax 1 does. For example
                    ' gintZeiHyoji 0 with EffectiveUriTax 0 uses mdecDKIN and mdecUKIN.
                    If gintZeiHyoji = 1 Then    '入力表示区分==1:税込のとき税込金額()
                        If .EffectiveUriTax = 1 Or .EffectiveUriTax = 0 Then    '本体のとき
                            udtWK_Syohn.decDKIN = .mdecDKINS 'mdecUKINS(入力=売上金額)
                            udtWK_Syohn.decUKIN = .mdecUKINS 'mdecDKINS(印字=定価金額)
                        Else    '本体のとき
                            udtWK_Syohn.decDKIN = .mdecDKIN  'mdecUKIN(入力=売上金額)
                            udtWK_Syohn.decUKIN = .mdecUKIN  'mdecDKIN(印字=定価金額)
                        End If
                    Else                        '入力表示区分==0:本体のとき税抜き
                        If .EffectiveUriTax = 1 Then    '税込のとき
                            udtWK_Syohn.decDKIN = .mdecDKINS 'mdecDKIN
                            udtWK_Syohn.decUKIN = .mdecUKINS 'mdecUKIN
                        Else    '税込のとき
                            udtWK_Syohn.decDKIN = .mdecDKIN  'mdecUKIN(入力=売上金額)
                            udtWK_Syohn.decUKIN = .mdecUKIN  'mdecDKIN(印字=定価金額)
                        End If
                    End If
                    lstData.Add(udtWK_Syohn)
                Else
                    ' Codes missing from the master are reported with their CSV line and left out
                    ' of the grid.
                    lstErr.Add(New ErrorInfo(syohnInf.Line, $"マスタ未登録({syohnInf.SyohnCd})"))
                End If
            End With
        Next syohnInf


        ' Rebuilds from lstData, existing rows first in their old order, then imported rows in
        ' file order; RowCount is raised before each row's cells are written at index Idx.
        mrsSYOHN.ClearSelection()
        mrsSYOHN.RowCount = 0
        For Each data In lstData.Select(Function(x, idx) New With {.Idx = idx, .Dt = x})
            Dim dt = data.Dt
            If dt.lngCD = 0 Then Continue For

            mrsSYOHN.RowCount += 1
            mrsSYOHN(data.Idx, "JAN").Value = dt.lngCD
            mrsSYOHN(data.Idx, "SYOHNNM").Value = dt.strSYOHNNM
            mrsSYOHN(data.Idx, "BUMON").Value = dt.intBUMON
            mrsSYOHN(data.Idx, "DKINS").Value = dt.decDKIN
            mrsSYOHN(data.Idx, "UKINS").Value = dt.decUKIN
        Next
        ' Leaves the empty bottom row that the next import's collection loop skips.
        mrsSYOHN.RowCount += 1

        Return lstErr
    End Function

    ''' <summary>
    ''' Returns the path chosen in the common CSV dialog, or an empty string when its status is not
    ''' 0.
    ''' </summary>
    Private Function ShowFileDialog() As String
        With gobjCommDB
            If gintIniCSV_READ_Last = 1 Then
                .mstrCSV_Read_Path = gstrIniCSV_READ_PATHLast
            Else
                .mstrCSV_Read_Path = gstrIniCSV_READ_PATH
            End If
            .mstrCSV_Read_File_Name = "*.CSV"
            .mstrCSV_Raed_Name = "*.CSV"
            If .gintSYS_TYPE = 1 Then .mstrCSV_Raed_Name = "商品取込_H1218MT.csv"
            ' Default name is the first CntHP.mcntHP_NAME entry with full-width and half-width
            ' spaces removed, then "_", the program ID and ".csv".
            .mstrCSV_Read_Title = Replace(Replace(CntHP.mcntHP_NAME(0), "　", ""), " ", "") & "_" & gstrPGMID & ".csv" '--- ファイル選択ダイアログ表示

            .pfcCSV_READ_Main()

            If .mintCSV_Read_Status = 0 Then
                ' Returns mstrCSV_Read_File_Name as it stands after pfcCSV_READ_Main, not the
                ' "*.CSV" set above unless the call left it unchanged.
                Return .mstrCSV_Read_File_Name
            Else
                '---キャンセルボタン押下時
                Return String.Empty
            End If
        End With
    End Function

    Private Sub subgstbTenpo_Get()

        ' Adding CD and making it the key in one step means a second call on the same table fails
        ' on the duplicate column name.
        ModH1218NI_Main.gdtbTenpo.PrimaryKey = {ModH1218NI_Main.gdtbTenpo.Columns.Add("CD", GetType(Integer))}
        ModH1218NI_Main.gdtbTenpo.Columns.Add("NM", GetType(String))
        With ModH1218NI_Main.gobjTenpo
            .mintKAISYA = ModH1218NI_Main.gintIni会社
            .fncSQL_DataTable_Index_Get(ModH1218NI_Main.gdtbTenpo)
        End With

    End Sub

    Private Sub subgdtbCheck_Set()
        ' Clear removes rows only, so the columns added below must not exist yet.
        ModH1218NI_Main.gdtbCheck.Clear()

        Dim dcKeys() As System.Data.DataColumn = _
            {ModH1218NI_Main.gdtbCheck.Columns.Add("TENPO", GetType(Integer)), _
            ModH1218NI_Main.gdtbCheck.Columns.Add("JAN", GetType(Long))}
        ModH1218NI_Main.gdtbCheck.Columns("TENPO").DefaultValue = 0
        ModH1218NI_Main.gdtbCheck.Columns("JAN").DefaultValue = 0
        ' The key is the pair TENPO and JAN, so one JAN may appear once per store.
        ModH1218NI_Main.gdtbCheck.PrimaryKey = dcKeys
        ModH1218NI_Main.gdtbCheck.Columns.Add("UKIN", GetType(Integer)).DefaultValue = 0
        ModH1218NI_Main.gdtbCheck.Columns.Add("ENDDATE", GetType(Integer)).DefaultValue = 0
        ModH1218NI_Main.gdtbCheck.Columns.Add("MIX", GetType(Integer)).DefaultValue = 0

        ModH1218NI_Main.gdtbCheck.Columns.Add("URITAX", GetType(Integer)).DefaultValue = 0        '消費税対象外、内税表示用
        ModH1218NI_Main.gdtbCheck.Columns.Add("UKINS", GetType(Integer)).DefaultValue = 0         '税込金額売上額 
        ModH1218NI_Main.gdtbCheck.Columns.Add("URITAX_BMN", GetType(Integer)).DefaultValue = 0        '消費税対象外、内税表示用

    End Sub

    Private Sub subXml_画面定義_Read()


        With gobjCommDB
            ' With gintSYS_TYPE 1 the system folder is tried first, falling back to the
            ' application folder when the file is absent.
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR & mstr画面定義_File
                If (System.IO.File.Exists(mstrXml画面定義_File) = False) Then
                    mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
                End If
            Else
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        End With

        Dim objStreamReader As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
        '読み込み
        '逆シリアル化し、読み込む
        Try
            ' The catch also covers failures inside subXml_to_項目Data, such as a short or
            ' non-numeric item string; all show message 90,90 when it can be fetched and then end
            ' the application.
            mXml画面定義 = CType(serializer.Deserialize(objStreamReader), XmlData)
            objStreamReader.Close()
            subXml_to_項目Data()
        Catch ex As Exception
            objStreamReader.Close()
            With gobjCommDB
                'XMLﾌｧｲﾙのﾛｰﾄﾞが失敗しました。プログラムを終了します。
                If .FncGET_MSG(90, 90) Then MsgBox(.mstrMsg_1)
            End With
            End
        End Try
    End Sub

    Private Sub subXml_to_項目Data()
        Dim strData() As String
        mudt項目Data(0).mintHome = 14
        strData = Split(mXml画面定義.Xml会社コード, ",")
        sub各項目定義変換処理(strData, 1)
        strData = Split(mXml画面定義.Xml店舗コード, ",")
        sub各項目定義変換処理(strData, 2)
        strData = Split(mXml画面定義.Xmlミックスマッチ番号, ",")
        sub各項目定義変換処理(strData, 3)
        strData = Split(mXml画面定義.Xmlミックスマッチ名, ",")
        sub各項目定義変換処理(strData, 4)
        strData = Split(mXml画面定義.Xml適用日, ",")
        sub各項目定義変換処理(strData, 5)
        strData = Split(mXml画面定義.Xml適用時間, ",")
        sub各項目定義変換処理(strData, 6)
        strData = Split(mXml画面定義.Xml適用戻日, ",")
        sub各項目定義変換処理(strData, 7)
        strData = Split(mXml画面定義.Xml適用戻時間, ",")
        sub各項目定義変換処理(strData, 8)
        strData = Split(mXml画面定義.Xml数量1, ",")
        sub各項目定義変換処理(strData, 9)
        strData = Split(mXml画面定義.Xml金額1, ",")
        sub各項目定義変換処理(strData, 10)
        strData = Split(mXml画面定義.Xml数量2, ",")
        sub各項目定義変換処理(strData, 11)
        strData = Split(mXml画面定義.Xml金額2, ",")
        sub各項目定義変換処理(strData, 12)
        strData = Split(mXml画面定義.Xml数量3, ",")
        sub各項目定義変換処理(strData, 13)
        strData = Split(mXml画面定義.Xml金額3, ",")
        sub各項目定義変換処理(strData, 14)

        ' Slot 15 is filled only when the tax-display string is present; otherwise it keeps its
        ' earlier contents.
        If Not String.IsNullOrEmpty(mXml画面定義.Xml税表示) Then
            strData = Split(mXml画面定義.Xml税表示, ",")
            sub各項目定義変換処理(strData, 15)
        End If

    End Sub

    ''' <summary>
    ''' Element 0 becomes the name, elements 1 to 10 go through CInt into level, tag, line, four
    ''' positions, index, tab stop and home, and 11 to 13 stay strings; fewer than 14 elements or a
    ''' non-numeric value in 1 to 10 throws.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        For intJ As Integer = 0 To mintMax_項目
            With mudt項目Data(intI)
                .mstrName = strData(0)
                .mintLevel = CInt(strData(1))
                .mintTag = CInt(strData(2))
                .mintLine = CInt(strData(3))
                .mintPos1 = CInt(strData(4))
                .mintPos2 = CInt(strData(5))
                .mintPos3 = CInt(strData(6))
                .mintPos4 = CInt(strData(7))
                .mintIndex = CInt(strData(8))
                .mintTabStop = CInt(strData(9))
                .mintHome = CInt(strData(10))
                .mstrNewSet = strData(11)
                .mstrMemo1 = strData(12)
                .mstrMemo2 = strData(13)
            End With
        Next intJ
    End Sub

End Class
