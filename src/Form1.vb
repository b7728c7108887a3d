''' <summary>
''' Reads a line-based drawing command file (jwc_temp.txt) when the form loads and stores each text
''' record as a P_Moji in udtMoji. It sorts each record's string into level texts (Koshi_H), symbol
''' texts (Fugou) or numeric texts (Hight_Kaikou), and the parallel *_Index lists point back into
''' udtMoji. When Button1 is pressed, each symbol text that matches TextBox1 is passed to Serach.
''' Serach rewrites the nearest level and numeric texts using the offsets in TextBox2 and TextBox3,
''' and Wite_Moji then writes every record as commands to temp.txt. Header lines such as hcw, hch,
''' hcd and hcc must come before the text records that use them, because Get_Text indexes those
''' arrays as each record is read. The control values persist in kaikou_Henkan.dat through
''' Load_Setting and Save_Setting.
''' </summary>
Public Class Form1


    '//- ファイルグローバル変数
    Private strFoldName As String = ""
    Private intFreeFile As Integer

    '//-*　－＞　jwc_temp.txt　関連  
    Private strWriteBuff As New Text.StringBuilder

    Private strFileName As String = ""

    ''' <summary>
    ''' Each value list has a matching *_Index list, and entry i of both describes the same record:
    ''' Fugou(i) is the uppercased text of udtMoji(Fugo_Index(i)).
    ''' </summary>
    Private Fugou As New ArrayList
    Private Hight_Kaikou As New ArrayList
    Private Koshi_H As New ArrayList
    Private Fugo_Index As New ArrayList
    Private Hight_Kaikou_Index As New ArrayList
    Private Koshi_H_Index As New ArrayList

    Private dblMagnification As Double
    Private dblHiritsu As Double
    Private dblKitenKakudo As Double
    ''' <summary>
    ''' Used in Serach to turn the text angle from degrees into radians (angle × dblPai / 180).
    ''' </summary>
    Private dblPai As Double = Math.PI

    Private blnJw_Temp_Get As Boolean
    Private strZikuKaku As String
    Private strHani() As String
    ''' <summary>
    ''' Each hp line grows the second dimension by one before filling it, so column 0 is never
    ''' filled and the first hp line lands in column 1.
    ''' </summary>
    Private strHp(2, 0) As String
    Private strZumenSize As String          '//-図面サイズ
    Private strHs() As String
    ''' <summary>
    ''' These arrays are split header lines, so element 0 is the tag itself and element n is the
    ''' n-th value. Get_Text reads strHcw(5) for text type 5.
    ''' </summary>
    Private strHcw() As String
    Private strHch() As String
    Private strHcd() As String
    Private strHp1() As String
    Private strHcc() As String
    Private cn0() As String
    Private strJwc_Temp_FileName As String
    Private strDefFontName As String        '//-デフォルト文字寸法
    Private strFontName As String           '//-文字寸法
    Private strDefMojiType As String        '//-規定文字寸法
    Private strMojiType As String           '//-文字寸法
    ''' <summary>
    ''' Each Def/plain pair is filled from the same tag: a value read before the first "#" line goes
    ''' to the Def field and a value read after it goes to the plain field. Get_Text uses the plain
    ''' value unless it is empty.
    ''' </summary>
    Private strDefGlay As String
    Private strGlay As String
    Private strDefLay As String
    Private strLay As String
    Private strDefLineColor As String
    Private strLineColor As String
    Private strDefLineType As String
    Private strLineType As String
    Private strDefLineWide As String
    Private strLineWide As String
    Private strMojiKiten As String          '//-文字の基点
    Private strSolidColor As String
    Private strZukeiType As String      '//-図形のタイプ（Box、円、線分）
    '本来は構造体を使用すべき
    Private strGlayName(15) As String
    Private strLayName(15, 15) As String
    Private intGlayProtect(15) As Integer
    Private intLayProtect(15, 15) As Integer
    Private intKyokusen As Integer          '//-直線
    ''' <summary>
    ''' Six slots, of which Data_Check fills 0 to 4, and intErrorNo selects the one that Button1
    ''' shows.
    ''' </summary>
    Private strErrorStr(5) As String        '//-エラー配列
    Private intErrorNo As Integer           '//-エラー番号

    ''' <summary>
    ''' One text record. X1/Y1 is the start point and LX/LY is the extent vector, which Serach
    ''' rebuilds as width × cos/sin of the angle. strMojiZoukusei holds the record's leading tag,
    ''' for example ch, and intKiten comes from the last cc line.
    ''' </summary>
    Public Structure P_Moji
        Dim shtGLayer As Short
        Dim shtLayer As Short
        Dim strFont As String
        Dim strType As String
        Dim dblWide As Double
        Dim dblHight As Double
        Dim dblKankaku As Double
        Dim shtColor As Short
        Dim dblX1 As Double
        Dim dblY1 As Double
        Dim dbl_LX As Double
        Dim dbl_LY As Double
        Dim strString As String
        Dim intZukeiZokusei As Integer      '//-d9
        Dim strMojiZoukusei As String       '//-8
        Dim intKiten As Integer             '//-cc
        Dim intKyokusen As Integer          '//-直線
    End Structure
    ''' <summary>
    ''' Slot 0 is the empty placeholder created by ReDim udtMoji(0). Records start at index 1, which
    ''' is why Wite_Moji loops from 1.
    ''' </summary>
    Private udtMoji() As P_Moji

    Private shtMojiIndex() As Short
    ''' <summary>
    ''' Set by Discretion when a text is neither a level, a symbol nor a number. blnZenkaku is set
    ''' when a text has full-width characters and no ±.
    ''' </summary>
    Private blnEmSize As Boolean = False
    Private blnZenkaku As Boolean = False

    ''' <summary>
    ''' Closes without saving settings or writing temp.txt.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        strFoldName = "d:\jww\test\"
        ' The second assignment wins, so every path built from strFoldName is relative to the
        ' working directory.
        strFoldName = ""
        strFileName = "kaikou_Henkan"

        ' Settings are loaded before parsing so the controls hold their saved values before any
        ' message box can appear.
        Load_Setting()

        '//-*　－＞　jwc_temp.txt　取得  
        If Not Jwc_Temp_Get() Then
            MsgBox("正常に【 jwc_temp.txt 】が読込出来ません。" + vbCrLf + vbCrLf + _
                   "このまま続けることができません。", MsgBoxStyle.Critical, Me.Text)
            Close()
            ' Close alone does not stop the rest of this handler, so the application is also shut
            ' down.
            Application.Exit()
        End If

        If blnEmSize Then
            If MsgBox("開口表記部分に数字と判断できない文字がありましたので処理を終わります。" + vbCrLf + vbCrLf + _
                      "選択範囲の開口表記部分をチェックしてください。" + vbCrLf + vbCrLf + _
                      "その部分を示しますか？。", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                ' The lc9 line goes ahead of the "0 0 x y" lines Discretion appended for each
                ' non-numeric text, so the written file marks those points.
                strWriteBuff.Insert(0, "lc9" + vbCrLf)
                Write_TempTextData()
            End If
            Close()

            Exit Sub
        End If

        If blnZenkaku Then
            MsgBox("選択範囲内に全角文字が含まれていますので処理を終わります。" + vbCrLf + vbCrLf + _
                      "選択範囲の開口表記部分をチェックしてください。", MsgBoxStyle.Critical, Me.Text)
            Close()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Writes ten lines in a fixed order that Load_Setting reads back in the same order. Booleans
    ''' print as True/False, which CBool accepts.
    ''' </summary>
    Private Sub Save_Setting()
        Dim FileNo As Integer
        FileNo = FreeFile()
        Try
            FileOpen(FileNo, strFoldName + strFileName + ".dat", OpenMode.Output)
            PrintLine(FileNo, TextBox1.Text)
            PrintLine(FileNo, TextBox2.Text)
            PrintLine(FileNo, TextBox3.Text)
            PrintLine(FileNo, TextBox4.Text)

            PrintLine(FileNo, CheckBox1.Checked)
            PrintLine(FileNo, CheckBox2.Checked)
            PrintLine(FileNo, CheckBox3.Checked)
            PrintLine(FileNo, CheckBox4.Checked)
            PrintLine(FileNo, CheckBox5.Checked)
            PrintLine(FileNo, ComboBox10.SelectedIndex)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        Finally
            ' FileClose with no arguments closes every file opened with FileOpen, including one
            ' left open by an exception.
            FileClose()
        End Try
    End Sub
    ''' <summary>
    ''' If the file is missing, a message is shown and the controls keep their designer values. A
    ''' short or malformed file raises an exception whose message is shown, and the controls read
    ''' before it keep their new values.
    ''' </summary>
    Private Sub Load_Setting()
        Dim FileNo As Integer
        FileNo = FreeFile()
        Dim strRead As String
        Try
            FileOpen(FileNo, strFoldName + strFileName + ".dat", OpenMode.Input)
            strRead = LineInput(FileNo)
            TextBox1.Text = strRead
            strRead = LineInput(FileNo)
            TextBox2.Text = strRead
            strRead = LineInput(FileNo)
            TextBox3.Text = strRead
            strRead = LineInput(FileNo)
            TextBox4.Text = strRead

            strRead = LineInput(FileNo)
            CheckBox1.Checked = CBool(strRead)
            strRead = LineInput(FileNo)
            CheckBox2.Checked = CBool(strRead)
            strRead = LineInput(FileNo)
            CheckBox3.Checked = CBool(strRead)
            strRead = LineInput(FileNo)
            CheckBox4.Checked = CBool(strRead)
            strRead = LineInput(FileNo)
            CheckBox5.Checked = CBool(strRead)

            strRead = LineInput(FileNo)
            ' A saved -1, meaning nothing was selected, is restored as no selection.
            ComboBox10.SelectedIndex = CInt(strRead)

        Catch e As System.IO.FileNotFoundException

            MessageBox.Show("初期設定ファイル 【 " + strFileName + ".dat 】 がありません。" + vbCrLf + vbCrLf + _
                            "【 " + strFileName + ".exe 】 と同じフォルダに【 " + strFileName + ".dat 】が必要です。", _
                            Me.Text, MessageBoxButtons.OK)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        Finally
            FileClose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once the whole file is read. When the file is missing it shows a message and
    ''' returns the default False, and Form1_Load then ends the program. Lines are dispatched by
    ''' length: a single "#" starts the block, two-character lines are flags, and three-character
    ''' lines are a tag plus one value character. Longer lines are matched on their first three
    ''' characters and then again on their first two.
    ''' </summary>
    Private Function Jwc_Temp_Get() As Boolean
        Dim strBuff As String
        Dim intNum As Integer
        Dim intLayNum As Integer

        Dim blnBlockStart As Boolean    '//-ブロック定義の始まり
        Dim blnCellStart As Boolean
        Dim blnTextStart As Boolean

        Dim strHead As String

        '//-*　－＞　jwc_temp.txt　取得
        ReDim udtMoji(0)

        Dim intFreeFile As Integer = FreeFile()
        Try
            FileOpen(intFreeFile, strFoldName + "jwc_temp.txt", OpenMode.Input)

            Do Until EOF(intFreeFile)
                strBuff = LineInput(intFreeFile)
                Select Case Len(strBuff)

                    Case Is = 1
                        Select Case strBuff
                            ' After this line, attribute lines fill the plain fields instead of
                            ' the Def ones, so records read later use the block's own layer, type
                            ' and font.
                            Case Is = "#"
                                blnBlockStart = True
                                blnCellStart = False
                                blnTextStart = False
                        End Select
                    Case Is = 2
                        Select Case strBuff.Substring(0, 2)
                            Case Is = "hq"

                            Case Is = "pl"
                                blnTextStart = True
                                ' Once a pl line is seen, every later record copies intKyokusen =
                                ' 1.
                                intKyokusen = 1
                            Case Is = "z1", "z2", "z3", "z4", "z5"
                                strZukeiType = strBuff.Substring(0, 2)
                        End Select
                    ' For example, "lg3" gives "3" and "lyE" gives "E". These single characters
                    ' are hex layer digits that Get_Text converts.
                    Case Is = 3
                        Select Case strBuff.Substring(0, 2)
                            Case Is = "lg"
                                If blnBlockStart Then
                                    strGlay = Strings.Right(strBuff, 1)
                                Else
                                    strDefGlay = Strings.Right(strBuff, 1)
                                End If
                            Case Is = "ly"
                                If blnBlockStart Then
                                    strLay = Strings.Right(strBuff, 1)
                                Else
                                    strDefLay = Strings.Right(strBuff, 1)
                                End If
                            Case Is = "lc"
                                If blnBlockStart Then
                                    strLineColor = Strings.Mid(strBuff, 3)
                                Else
                                    strDefLineColor = Strings.Mid(strBuff, 3)
                                End If
                            Case Is = "lt"
                                If blnBlockStart Then
                                    strLineType = Strings.Right(strBuff, 1)
                                Else
                                    strDefLineType = Strings.Right(strBuff, 1)
                                End If
                            Case Is = "lw"
                                If blnBlockStart Then
                                    strLineWide = Strings.Right(strBuff, 1)
                                Else
                                    strDefLineWide = Strings.Right(strBuff, 1)
                                End If
                            ' "cn5" stores "5", which Get_Text maps to the fifth hcw/hch/hcd/hcc
                            ' values.
                            Case Is = "cn"
                                If blnBlockStart Then
                                    strMojiType = Strings.Mid(strBuff, 3)
                                Else
                                    strDefMojiType = Strings.Mid(strBuff, 3)
                                End If
                            ' The base point applies regardless of "#" and stays in force for
                            ' every later record.
                            Case Is = "cc"
                                strMojiKiten = Strings.Right(strBuff, 1)
                            Case Is = "ms"
                                blnCellStart = True
                        End Select


                    Case Else
                        Select Case strBuff.Substring(0, 3)
                            ' Mid from 3 keeps "0 w h d c", which Get_Text splits and reads by
                            ' position. For "cn0 3 3 0.5 2" the type string becomes "0 3 3 0.5 2",
                            ' giving width 3, height 3, spacing 0.5 and colour 2.
                            Case Is = "cn0"
                                If blnBlockStart Then
                                    strMojiType = Strings.Mid(strBuff, 3)
                                Else
                                    strDefMojiType = Strings.Mid(strBuff, 3)
                                End If
                                cn0 = strBuff.Split(" ")
                            ' Covers "cn10", whose value "10" matches the last numeric type case
                            ' in Get_Text.
                            Case Is = "cn1"
                                If blnBlockStart Then
                                    strMojiType = Strings.Mid(strBuff, 3)
                                Else
                                    strDefMojiType = Strings.Mid(strBuff, 3)
                                End If
                            Case Is = "hzs"
                                strZumenSize = Strings.Mid(strBuff, 5)
                            Case Is = "hcw"
                                strHcw = strBuff.Split(" ")
                            Case Is = "hch"
                                strHch = strBuff.Split(" ")
                            Case Is = "hcd"
                                strHcd = strBuff.Split(" ")
                            Case Is = "hcc"
                                strHcc = Split2.SplitSpace(strBuff, " ")
                            Case Is = "fil"
                                strJwc_Temp_FileName = Strings.Mid(strBuff, 6)
                            ' Matches a font line whose fourth character is a quote. Mid from 4
                            ' keeps the name after the quote.
                            Case Is = "cn"""
                                If blnBlockStart Then
                                    strFontName = Strings.Mid(strBuff, 4)
                                Else
                                    strDefFontName = Strings.Mid(strBuff, 4)
                                End If
                            Case Is = "lc1"
                                strSolidColor = Strings.Mid(strBuff, 6)
                        End Select

                        '//-*　－＞　　hp項目を構造体に纏める
                        Select Case Strings.Left(strBuff, 2)
                            Case Is = "hp"
                                ' Only the first three tokens of an hp line are kept, stored in a
                                ' new column of strHp.
                                strHp1 = Split2.SplitSpace(strBuff, " ")
                                ReDim Preserve strHp(2, UBound(strHp, 2) + 1)
                                strHp(0, UBound(strHp, 2)) = strHp1(0)
                                strHp(1, UBound(strHp, 2)) = strHp1(1)
                                strHp(2, UBound(strHp, 2)) = strHp1(2)
                            Case Is = "hn"
                                strHani = strBuff.Split(" ")
                            Case Is = "hk"
                                strZikuKaku = Strings.Mid(strBuff, 4)
                            Case Is = "hs"
                                strHs = strBuff.Split(" ")
                            ' Text records are parsed with whatever layer, type, font and base
                            ' point are current at this line, so attribute lines must come before
                            ' the texts they apply to.
                            Case Is = "ch", "cv", "cs", "cr", "co", "cp", "ct", "ck", "cz", "c2"
                                Call Get_Text(strBuff)
                            Case Is = "lg", "ly", "sl", "sc", "se", "so", "sg"
                                '//-*　－＞　レイヤグーループ名とか頭出し
                            Case Is = "lg"
                                strHead = Strings.Left(strBuff, 3)
                                If strHead = "lgn" Then
                                    strGlayName(intNum) = Strings.Left(strBuff, 4)
                                Else
                                    intNum = Strings.Mid(strBuff, 3, 1)
                                    intGlayProtect(intNum) = Strings.Left(strBuff, 5)
                                End If

                            Case Is = "ly"
                                '//-専用文字要素 (レイヤグループ=E 文字レイヤー=8)
                                strHead = Strings.Left(strBuff, 3)
                                If strHead = "lyn" Then
                                    strLayName(intNum, intLayNum) = Strings.Left(strBuff, 4)
                                Else
                                    intLayNum = Strings.Mid(strBuff, 3, 1)
                                    intLayProtect(intNum, intLayNum) = Strings.Left(strBuff, 4)
                                End If
                            Case Is = "BL"
                        End Select
                        Select Case Strings.Left(strBuff, 1)
                            Case Is = " "
                        End Select
                End Select
            Loop
            FileClose()
            ' The explicit FileClose and the one in Finally both run. The function returns only
            ' through this line or the FileNotFoundException path, and any other exception is not
            ' caught here.
            Jwc_Temp_Get = True
            Exit Function
        Catch e As System.IO.FileNotFoundException
            MessageBox.Show("ファイル 【 JWC_TEMP.TXT 】 がありません。" + vbCrLf + vbCrLf + _
                            "単独で実行したか、システムに異常が考えられます。" + vbCrLf + vbCrLf + _
                            "このまま実行できないので終了します。", _
                            Me.Text, MessageBoxButtons.OK)
        Finally
            FileClose()
        End Try
    End Function
    '//-*　－＞　jwc_temp.txt　解析
    Private Sub Get_Text(ByVal strBuff As String)

        ' Adds one record, and every assignment below fills the new last slot.
        ReDim Preserve udtMoji(UBound(udtMoji) + 1)
        ' LTrim drops leading spaces before splitting. The limit of six keeps the text whole, so
        ' `ch 10 20 1 0 "AW 3` gives tag, x, y, lx, ly and `"AW 3`.
        Dim strDiv() As String = Split(LTrim(strBuff), " ", 6)

        ' Layer values are hex digits, so "&h" + "e" evaluates to 14. An empty block value falls
        ' back to the default read before "#".
        If strGlay = "" Then
            udtMoji(UBound(udtMoji)).shtGLayer = CShort(Val("&h" + strDefGlay))
        Else
            udtMoji(UBound(udtMoji)).shtGLayer = CShort(Val("&h" + strGlay))
        End If
        If strLay = "" Then
            udtMoji(UBound(udtMoji)).shtLayer = CShort(Val("&h" + strDefLay))
        Else
            udtMoji(UBound(udtMoji)).shtLayer = CShort(Val("&h" + strLay))
        End If

        If strFontName = "" Then
            udtMoji(UBound(udtMoji)).strFont = strDefFontName
        Else
            udtMoji(UBound(udtMoji)).strFont = strFontName
        End If
        If strMojiType = "" Then
            udtMoji(UBound(udtMoji)).strType = strDefMojiType
        Else
            udtMoji(UBound(udtMoji)).strType = strMojiType
        End If

        ' Types "1" to "10" look up the header arrays by that number. Any other type string is an
        ' explicit cn0 definition, parsed directly and then reset to "0" so Wite_Moji writes the
        ' sizes out again.
        Select Case udtMoji(UBound(udtMoji)).strType
            Case Is = "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"
                udtMoji(UBound(udtMoji)).dblWide = Val(strHcw(Val(udtMoji(UBound(udtMoji)).strType)))
                udtMoji(UBound(udtMoji)).dblHight = Val(strHch(Val(udtMoji(UBound(udtMoji)).strType)))
                udtMoji(UBound(udtMoji)).dblKankaku = Val(strHcd(Val(udtMoji(UBound(udtMoji)).strType)))
                udtMoji(UBound(udtMoji)).shtColor = CShort(Val(strHcc(Val(udtMoji(UBound(udtMoji)).strType))))
            Case Else
                Dim strWork() As String = Split(udtMoji(UBound(udtMoji)).strType, " ")
                udtMoji(UBound(udtMoji)).dblWide = Val(strWork(1))
                udtMoji(UBound(udtMoji)).dblHight = Val(strWork(2))
                udtMoji(UBound(udtMoji)).dblKankaku = Val(strWork(3))
                udtMoji(UBound(udtMoji)).shtColor = CShort(Val(strWork(4)))
                udtMoji(UBound(udtMoji)).strType = "0"
        End Select

        udtMoji(UBound(udtMoji)).strMojiZoukusei = strDiv(0)
        udtMoji(UBound(udtMoji)).intZukeiZokusei = Val(strZukeiType)
        udtMoji(UBound(udtMoji)).intKyokusen = intKyokusen
        ' Val turns the single cc digit into the base point number, and 0 if no cc line was read.
        udtMoji(UBound(udtMoji)).intKiten = Val(strMojiKiten)
        udtMoji(UBound(udtMoji)).dblX1 = Val(strDiv(1))
        udtMoji(UBound(udtMoji)).dblY1 = Val(strDiv(2))
        udtMoji(UBound(udtMoji)).dbl_LX = Val(strDiv(3))
        udtMoji(UBound(udtMoji)).dbl_LY = Val(strDiv(4))
        ' The text field starts with a quote, which Mid drops. The split stops at the sixth field,
        ' so a text with spaces is kept whole.
        udtMoji(UBound(udtMoji)).strString = Mid(strDiv(5), 2)
        ' The index is the new record's slot, so the classification lists point back to this
        ' record.
        Call Discretion(Mid(strDiv(5), 2), CShort(UBound(udtMoji)))
    End Sub

    ''' <summary>
    ''' Each text lands in at most one list, checked in this order: full-width text, level, symbol,
    ''' then number. A text containing both FL and AW is treated as a level.
    ''' </summary>
    Private Sub Discretion(ByVal strString As String, ByVal shtIndex As Short)

        '強制的に大文字に
        strString = StrConv(strString, VbStrConv.Uppercase)

        ' ± is full-width in Shift_JIS, so "FL±0" passes IsZenkaku. The ± check lets such level
        ' texts through, and only other full-width text stops the whole run.
        If IsZenkaku(strString) = True Then
            If InStr(strString, "±") = 0 Then
                blnZenkaku = True
                Exit Sub
            End If
        End If

        ' Replacing TP with FL keeps the length, so the last L position also fits the original
        ' string. "FL+300" gives "+300", "TP-150" gives "-150", and "GL±0" gives "0" once ± is
        ' removed.
        If System.Text.RegularExpressions.Regex.IsMatch(strString, "SL|FL|GL|TP") Then
            Dim strConvString As String
            Dim intLastL As Integer
            strConvString = Replace(strString, "TP", "FL")
            intLastL = InStrRev(strConvString, "L")
            strConvString = Strings.Mid(strString, intLastL + 1)
            strConvString = Replace(strConvString, "±", "")
            Koshi_H.Add(strConvString)
            Koshi_H_Index.Add(shtIndex)
            Exit Sub
        End If

        If System.Text.RegularExpressions.Regex.IsMatch(strString, "AW|AD|SD|SW|SSD|SSW|WD|LD|SPD|SPW|PW|F-|CD|ACD|GB|STD|AG|SG|BT|STW|XD|XW|PD|LHD|SSS") Then
            Fugou.Add(strString)
            Fugo_Index.Add(shtIndex)
            Exit Sub
        End If
        Dim num As Double
        ' The Currency style accepts signs, thousands separators, decimals and parentheses, read
        ' with invariant culture. "1800" goes to Hight_Kaikou. Anything else appends the record's
        ' start point, which is UBound because Get_Text calls this right after adding it.
        If Double.TryParse(strString, System.Globalization.NumberStyles.Currency, System.Globalization.NumberFormatInfo.InvariantInfo, num) Then
            Hight_Kaikou.Add(strString)
            Hight_Kaikou_Index.Add(shtIndex)
        Else
            '数字ではない文字だ
            strWriteBuff.Append("0 0 " + CStr(udtMoji(UBound(udtMoji)).dblX1) + " " + CStr(udtMoji(UBound(udtMoji)).dblY1) + vbCrLf)
            blnEmSize = True
        End If
    End Sub

    ''' <summary>
    ''' Compares character count with Shift_JIS byte count. "８８８８" is 4 characters and 8 bytes, so
    ''' the result is True, while "AW1" is 3 and 3, so it is False. Mixed text counts as full-width
    ''' too.
    ''' </summary>
    Private Function IsZenkaku(ByVal Value As String) As Boolean

        '全角であれば長さ（バイト）と文字数は合わないのを利用する

        '例　「８８８８」（４文字８バイト）
        Dim intByteCount As Integer = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Value)

        '全角文字数と半角文字数が異なっている場合は「全角」または、「全角/半角」が混在している場合となる
        Return Not (Len(Value) = intByteCount)

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim shtFugo_Index_Num As Short = 0
        Dim RetNum As Short
        Dim intSearch As Integer
        Dim blnSet As Boolean = False

        If Data_Check() = False Then
            MsgBox(strErrorStr(intErrorNo), MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
        ' The CheckedChanged handlers keep at most one of the three boxes checked, and Data_Check
        ' has already rejected the case where none is checked.
        If CheckBox3.Checked Then
            intSearch = 1
        End If
        If CheckBox4.Checked Then
            intSearch = 2
        End If
        If CheckBox5.Checked Then
            intSearch = 3
        End If
        Select Case intSearch
            Case 1
                While shtFugo_Index_Num < Fugou.Count
                    ' IndexOf returns the first exact match at or after the current position, so a
                    ' match counts only when it is the current entry. With ["AW1","AW2","AW1"] and
                    ' "AW1", entries 0 and 2 match. Stored texts are uppercase, so the match is
                    ' case-sensitive against that.
                    RetNum = Fugou.IndexOf(TextBox1.Text, shtFugo_Index_Num)
                    If RetNum = shtFugo_Index_Num Then
                        Serach(Fugo_Index(shtFugo_Index_Num))
                        blnSet = True
                    End If
                    shtFugo_Index_Num += 1
                End While
            Case 2
                While shtFugo_Index_Num < Fugou.Count
                    ' Substring match by InStr, so "AW" matches both "AW1" and "SAW".
                    RetNum = InStr(Fugou(shtFugo_Index_Num), TextBox1.Text)
                    If RetNum <> 0 Then
                        Serach(Fugo_Index(shtFugo_Index_Num))
                        blnSet = True
                    End If
                    shtFugo_Index_Num += 1
                End While
            Case 3
                While shtFugo_Index_Num < Fugou.Count
                    ' TextBox1 is used as a regular expression pattern.
                    If System.Text.RegularExpressions.Regex.IsMatch(Fugou(shtFugo_Index_Num), TextBox1.Text) Then
                        Serach(Fugo_Index(shtFugo_Index_Num))
                        blnSet = True
                    End If
                    shtFugo_Index_Num += 1
                End While
        End Select
        If blnSet Then
            ' "hd" goes to the front, ahead of any lines Serach appended. The record lines from
            ' Wite_Moji follow after those.
            strWriteBuff.Insert(0, "hd" + vbCrLf)
            Wite_Moji()
        End If
        ' Settings are saved and the form closes whether or not anything matched, and without a
        ' match temp.txt is not written.
        Save_Setting()
        Close()
    End Sub

    ''' <summary>
    ''' Writes every record, changed or not, after whatever the buffer already holds. Because
    ''' strGLayer, strLayer and strKiten keep their empty start values, the comparisons are true for
    ''' every record, so each record gets its own lg, ly and cc lines.
    ''' </summary>
    Private Sub Wite_Moji()
        Dim sht As Short
        Dim strGLayer As String = ""
        Dim strLayer As String = ""
        Dim strKiten As String = ""

        For sht = 1 To UBound(udtMoji)
            With udtMoji(sht)
                If strGLayer <> CStr(udtMoji(sht).shtGLayer) Then
                    ' Layers go out as lowercase hex, so 14 becomes "lge".
                    strWriteBuff.Append("lg" + StrConv(Hex(udtMoji(sht).shtGLayer), VbStrConv.Lowercase) + vbCrLf)
                End If
                If strLayer <> CStr(udtMoji(sht).shtLayer) Then
                    strWriteBuff.Append("ly" + StrConv(Hex(udtMoji(sht).shtLayer), VbStrConv.Lowercase) + vbCrLf)
                End If
                strWriteBuff.Append("cn" + udtMoji(sht).strType)
                ' Type "0" needs its explicit width, height, spacing and colour on the cn line,
                ' while types 1 to 10 are written as the bare number.
                If Val(udtMoji(sht).strType) = 0 Then
                    strWriteBuff.Append(" " + CStr(udtMoji(sht).dblWide) + " " + CStr(udtMoji(sht).dblHight) + " " + CStr(udtMoji(sht).dblKankaku) + " " + CStr(udtMoji(sht).shtColor) + vbCrLf)
                Else
                    strWriteBuff.Append(vbCrLf)
                End If
                If strKiten <> CStr(udtMoji(sht).intKiten) Then
                    strWriteBuff.Append("cc" + CStr(udtMoji(sht).intKiten) + vbCrLf)
                End If
                ' The text starts with a quote and runs to the end of the line, matching how
                ' Get_Text split it, so no closing quote is written.
                strWriteBuff.Append(udtMoji(sht).strMojiZoukusei + " " + CStr(udtMoji(sht).dblX1) + " " + CStr(udtMoji(sht).dblY1) + " " + _
                                    CStr(udtMoji(sht).dbl_LX) + " " + CStr(udtMoji(sht).dbl_LY) + " """ + udtMoji(sht).strString + vbCrLf)

            End With
        Next
        Write_TempTextData()
    End Sub
    Private Sub Write_TempTextData()
        Dim intFreeFile As Integer
        intFreeFile = FreeFile()
        strFoldName = "C:\Documents and Settings\user\デスクトップ\"
        ' The second assignment wins, so temp.txt is written to the working directory and any
        ' earlier file is replaced.
        strFoldName = ""
        FileOpen(intFreeFile, strFoldName + "temp.txt", OpenMode.Output)
        Print(intFreeFile, strWriteBuff.ToString)
        FileClose(intFreeFile)
    End Sub
    ''' <summary>
    ''' Takes the udtMoji index of a matched symbol. It adjusts the first level text and the first
    ''' numeric text found within range, and can append a bracketed total text to strWriteBuff.
    ''' </summary>
    Private Sub Serach(ByVal shtIndex As Short)
        Dim i As Short
        Dim dblDistance As Double
        Dim dbl_SearchDistance As Double
        Dim dblKai As Double
        Dim strBef As String
        Dim dblAft As Double = 0
        Dim dblKatamechi As Double
        Dim dblKitenKakudo As Double
        Dim dblWideDiff As Double = 0
        Dim strString As String = ""
        Dim dbl_LX As Double = 0
        Dim dbl_LY As Double = 0

        Dim dblDegiX1 As Double = 0
        Dim dblDegiY1 As Double = 0
        Dim strDegi As String = ""

        ' Element 0 of strHs is the tag, so layer group g reads element g + 1. The value is both
        ' the search unit and the factor that turns text widths into drawing lengths.
        dbl_SearchDistance = Val(strHs(udtMoji(shtIndex).shtGLayer + 1))
        '
        '//-*　－＞　検索範囲指定（レイヤーグ番号による)
        '
        '//-----１　高さ
        For i = 0 To Koshi_H.Count - 1
            dblDistance = Line_Distance(udtMoji(shtIndex).dblX1, udtMoji(shtIndex).dblY1, udtMoji(Koshi_H_Index(i)).dblX1, udtMoji(Koshi_H_Index(i)).dblY1)
            ' The range is that unit × TextBox4, which Data_Check limits to 5–20. With a unit of
            ' 100 and 10 in TextBox4, texts whose start points lie within 1000 of the symbol's
            ' start count.
            If dblDistance < dbl_SearchDistance * Val(TextBox4.Text) Then
                If CheckBox2.Checked Then
                    ' dblKai keeps this level only when CheckBox2 is checked, for the bracket
                    ' total further down.
                    dblKai = Val(Koshi_H(i))
                End If
                '//-*　－＞　開口の検索
                strBef = udtMoji(Koshi_H_Index(i)).strString
                ' The new level is the old one plus TextBox3. "+300" with TextBox3 = -100 gives
                ' 200, written "+200", and a result of 0 is written "±0".
                dblAft = Val(Koshi_H(i)) + Val(TextBox3.Text)
                Select Case dblAft
                    Case Is > 0
                        strString = "+" + CStr(dblAft)
                    Case Is < 0
                        strString = CStr(dblAft)
                    Case Is = 0
                        strString = "±" + CStr(dblAft)
                End Select

                ' Discretion removed ± from the stored value, so "0" is turned back into "±0" to
                ' find it in the original text.
                If Koshi_H(i) = "0" Then
                    Koshi_H(i) = "±0"
                End If
                udtMoji(Koshi_H_Index(i)).strString = Replace(udtMoji(Koshi_H_Index(i)).strString, CStr(Koshi_H(i)), strString)
                ' The angle of the extent vector is treated as degrees, as the later × dblPai /
                ' 180 shows.
                dblKitenKakudo = Angle_Calc.Angle_Mudeg_Radian_Calc(0, 0, udtMoji(Koshi_H_Index(i)).dbl_LX, udtMoji(Koshi_H_Index(i)).dbl_LY)
                ' Type "0" makes Wite_Moji write the explicit size values, which stay those of the
                ' original type.
                udtMoji(Koshi_H_Index(i)).strType = "0"
                If CheckBox1.Checked Then
                    udtMoji(Koshi_H_Index(i)).shtColor = ComboBox10.SelectedIndex + 1
                End If
                ' The new extent length is the new text's width × the unit. The width change is
                ' used below to move the start point.
                dblKatamechi = StringLenth.Moji_Wide(udtMoji(Koshi_H_Index(i)).strString, CStr(udtMoji(Koshi_H_Index(i)).dblWide), CStr(udtMoji(Koshi_H_Index(i)).dblKankaku)) * dbl_SearchDistance
                dblWideDiff = StringLenth.Moji_Wide(strBef, CStr(udtMoji(Koshi_H_Index(i)).dblWide), CStr(udtMoji(Koshi_H_Index(i)).dblKankaku)) - _
               StringLenth.Moji_Wide(udtMoji(Koshi_H_Index(i)).strString, CStr(udtMoji(Koshi_H_Index(i)).dblWide), CStr(udtMoji(Koshi_H_Index(i)).dblKankaku))
                ' The start moves back along the text direction by half the change in width,
                ' scaled, so the text stays centred: a text 2 units wider moves 1 × scale back.
                udtMoji(Koshi_H_Index(i)).dblX1 = udtMoji(Koshi_H_Index(i)).dblX1 + dblWideDiff / 2 * dbl_SearchDistance * Math.Cos(dblKitenKakudo * dblPai / 180)
                udtMoji(Koshi_H_Index(i)).dblY1 = udtMoji(Koshi_H_Index(i)).dblY1 + dblWideDiff / 2 * dbl_SearchDistance * Math.Sin(dblKitenKakudo * dblPai / 180)
                udtMoji(Koshi_H_Index(i)).dbl_LX = dblKatamechi * Math.Cos(dblKitenKakudo * dblPai / 180)
                udtMoji(Koshi_H_Index(i)).dbl_LY = dblKatamechi * Math.Sin(dblKitenKakudo * dblPai / 180)
                ' Only the first level text within range is changed for this symbol.
                Exit For
            End If
        Next
        '//-----合体 開口の記入
        For i = 0 To Hight_Kaikou.Count - 1
            dblDistance = Line_Distance(udtMoji(shtIndex).dblX1, udtMoji(shtIndex).dblY1, udtMoji(Hight_Kaikou_Index(i)).dblX1, udtMoji(Hight_Kaikou_Index(i)).dblY1)
            If dblDistance < dbl_SearchDistance * Val(TextBox4.Text) Then
                If CheckBox2.Checked Then
                    ' The top level is the level before its offset, plus the height, plus
                    ' TextBox2. With the figures above it reads (2180), the same sum as the
                    ' rewritten pair. dblKai stays 0 when no level text lay within the radius.
                    strDegi = "(" + CStr(dblKai + CDbl(Hight_Kaikou(i)) + Val(TextBox2.Text)) + ")"
                    ' These lines set base point 4 and an explicit size with colour 9 in the
                    ' output ahead of the bracket text. The ch line at the end of this block then
                    ' resets cc to the record's own base point.
                    strWriteBuff.Append("cc4" + vbCrLf)
                    strWriteBuff.Append("cn0 " + CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide) + " " + CStr(udtMoji(Hight_Kaikou_Index(i)).dblHight) + " " + CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku) + " 9" + vbCrLf)
                End If
                strBef = udtMoji(Hight_Kaikou_Index(i)).strString
                ' The stored text is numeric, so the Object addition adds numbers. "1800" with
                ' TextBox2 = 100 and TextBox3 = 50 becomes "1850".
                udtMoji(Hight_Kaikou_Index(i)).strString = Replace(udtMoji(Hight_Kaikou_Index(i)).strString, CStr(Hight_Kaikou(i)), CStr(Hight_Kaikou(i) + Val(TextBox2.Text) - Val(TextBox3.Text)))
                dblKitenKakudo = Angle_Calc.Angle_Mudeg_Radian_Calc(0, 0, udtMoji(Hight_Kaikou_Index(i)).dbl_LX, udtMoji(Hight_Kaikou_Index(i)).dbl_LY)
                udtMoji(Hight_Kaikou_Index(i)).strType = "0"
                If CheckBox1.Checked Then
                    udtMoji(Hight_Kaikou_Index(i)).shtColor = ComboBox10.SelectedIndex + 1
                End If
                dblKatamechi = StringLenth.Moji_Wide(udtMoji(Hight_Kaikou_Index(i)).strString, CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide), CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku)) * dbl_SearchDistance
                dblWideDiff = StringLenth.Moji_Wide(strBef, CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide), CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku)) - _
                StringLenth.Moji_Wide(udtMoji(Hight_Kaikou_Index(i)).strString, CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide), CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku))
                udtMoji(Hight_Kaikou_Index(i)).dblX1 = udtMoji(Hight_Kaikou_Index(i)).dblX1 + dblWideDiff / 2 * dbl_SearchDistance * Math.Cos(dblKitenKakudo * dblPai / 180)
                udtMoji(Hight_Kaikou_Index(i)).dblY1 = udtMoji(Hight_Kaikou_Index(i)).dblY1 + dblWideDiff / 2 * dbl_SearchDistance * Math.Sin(dblKitenKakudo * dblPai / 180)
                udtMoji(Hight_Kaikou_Index(i)).dbl_LX = dblKatamechi * Math.Cos(dblKitenKakudo * dblPai / 180)
                udtMoji(Hight_Kaikou_Index(i)).dbl_LY = dblKatamechi * Math.Sin(dblKitenKakudo * dblPai / 180)
                If CheckBox2.Checked Then
                    dblWideDiff = StringLenth.Moji_Wide(udtMoji(Hight_Kaikou_Index(i)).strString, CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide), CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku)) - _
               StringLenth.Moji_Wide(strDegi, CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide), CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku))
                    ' The bracket text is centred on the rewritten text by shifting it half the
                    ' width difference × the unit, and raised by one text height × the unit. The
                    ' point is then passed to Rotation.MojiRotation with the start point and
                    ' angle.
                    dblDegiX1 = udtMoji(Hight_Kaikou_Index(i)).dblX1 + dblWideDiff / 2 * dbl_SearchDistance
                    dblDegiY1 = udtMoji(Hight_Kaikou_Index(i)).dblY1 + udtMoji(Hight_Kaikou_Index(i)).dblHight * dbl_SearchDistance
                    Call Rotation.MojiRotation(udtMoji(Hight_Kaikou_Index(i)).dblX1, _
                                       udtMoji(Hight_Kaikou_Index(i)).dblY1, _
                                       dblDegiX1, dblDegiY1, dblKitenKakudo)
                    dblKatamechi = StringLenth.Moji_Wide(strDegi, CStr(udtMoji(Hight_Kaikou_Index(i)).dblWide), CStr(udtMoji(Hight_Kaikou_Index(i)).dblKankaku))
                    dbl_LX = dblKatamechi * dbl_SearchDistance * Math.Cos(dblKitenKakudo * dblPai / 180)
                    dbl_LY = dblKatamechi * dbl_SearchDistance * Math.Sin(dblKitenKakudo * dblPai / 180)
                    strWriteBuff.Append("cc" + CStr(udtMoji(Hight_Kaikou_Index(i)).intKiten) + vbCrLf)
                    ' Written as a ch record with the bracket text's own extent, in the same
                    ' format Wite_Moji uses.
                    strWriteBuff.Append("ch " + CStr(dblDegiX1) + " " + CStr(dblDegiY1) + " " + _
                                         CStr(dbl_LX) + " " + CStr(dbl_LY) + " """ + strDegi + vbCrLf)
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Plain Euclidean distance between two points, so (0,0) to (3,4) gives 5. The differences are
    ''' taken in Decimal before squaring.
    ''' </summary>
    Private Function Line_Distance(ByVal dbl_X1 As Double, ByVal dbl_Y1 As Double, ByVal dbl_X2 As Double, ByVal dbl_Y2 As Double) As Double
        Return Math.Sqrt((CDec(dbl_X1) - CDec(dbl_X2)) ^ 2 + (CDec(dbl_Y1) - CDec(dbl_Y2)) ^ 2)
    End Function

    '//-エラー処理サブルーチン
    Private Function Data_Check() As Boolean

        ' Starts False and becomes True only if every check passes. The first failing check sets
        ' intErrorNo for Button1's message and moves focus to the control that failed.
        Data_Check = False


        strErrorStr(0) = "選択されていません。"
        strErrorStr(1) = "不正な値です。"
        strErrorStr(2) = "検索条件の指定が必要です。"
        strErrorStr(3) = "±0 ≦ 角度 ≦ ±180 の範囲です。"
        strErrorStr(4) = "7 ≦ 範囲 ≦ 15 です。"

        If TextBox1.Text = "" Then
            intErrorNo = 0
            TextBox1.Focus()

        ElseIf Not CheckBox3.Checked And Not CheckBox4.Checked And Not CheckBox5.Checked Then
            intErrorNo = 2
            CheckBox3.Focus()


        ElseIf Val(TextBox4.Text) > 20 Or Val(TextBox4.Text) < 5 Then
            intErrorNo = 1
            TextBox4.Focus()

        ElseIf CheckBox1.Checked AndAlso ComboBox10.SelectedIndex = -1 Then
            intErrorNo = 1
            ComboBox10.Focus()

        Else
            Data_Check = True
        End If

    End Function

    ''' <summary>
    ''' The three search-mode boxes act as one group: checking one clears the other two. Unchecking
    ''' the checked one leaves none selected, which Data_Check reports.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            CheckBox4.Checked = False
            CheckBox5.Checked = False
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked Then
            CheckBox3.Checked = False
            CheckBox5.Checked = False
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked Then
            CheckBox3.Checked = False
            CheckBox4.Checked = False
        End If
    End Sub
End Class
