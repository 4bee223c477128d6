''' <summary>
''' Guesses which of six encodings a byte array uses and returns its label. JudgeCode runs one
''' scorer per encoding with fixFlag True; JudgeJIS, JudgeUNI and JudgeUTF8 can return JUDGEFIX on
''' an escape sequence or byte order mark, which ends the search, and otherwise the highest score
''' wins. Scorers walk at most JUDGESIZEMAX bytes, mostly earning 1 point per recognised single byte
''' and 2 per byte of a recognised multibyte unit, and return points*100/(2*bytes examined). So 10
''' plain ASCII bytes score 10*100/20 = 50, and text made only of recognised two-byte pairs scores
''' 100.
''' </summary>
Friend Module Module1
    '定数設定
    Const JUDGEFIX = 9999
    ''' <summary>
    ''' Scorers use JUDGESIZEMAX - 1 as their last index, so only the first 100000 bytes count.
    ''' </summary>
    Const JUDGESIZEMAX = 100000
    ''' <summary>
    ''' SingleByteWeight and MultiByteWeight are the multipliers JudgeUTF7 applies to soutoCount
    ''' when a '-' ends a run.
    ''' </summary>
    Const SingleByteWeight = 1
    Const MultiByteWeight = 2
    Private Enum JISMODE
        ctrl
        asci
        roma
        kana
        kanO
        kanN
        kanH
    End Enum
    '文字コード判定関数　文字列で返される
    Public Function JudgeCode(ByRef bytCode() As Byte) As String
        Dim dblSjis, dblJis, dblEuc, dblUnicode As Double
        Dim dblUTF8, dblUTF7 As Double
        ' Kept when no block below matches, as when an empty array makes every score 0 divided by
        ' 0, which is NaN.
        JudgeCode = "SJIS"

        'JIS
        dblJis = JudgeJIS(bytCode, True)
        ' Signature checks run in this order, so a JIS escape sequence wins over a UTF-16 byte
        ' order mark, which wins over a UTF-8 one.
        Trace.WriteLine("JIS :" & dblJis)
        If dblJis >= JUDGEFIX Then
            JudgeCode = "JIS"
            Exit Function
        End If

        'UNI
        dblUnicode = JudgeUNI(bytCode, True)
        Trace.WriteLine("UNI :" & dblUnicode)
        If dblUnicode >= JUDGEFIX Then
            JudgeCode = "UNICODE"
            Exit Function
        End If

        'UTF8
        dblUTF8 = JudgeUTF8(bytCode, True)
        Trace.WriteLine("UTF8:" & dblUTF8)
        If dblUTF8 >= JUDGEFIX Then
            JudgeCode = "UTF8"
            Exit Function
        End If


        'UTF7
        dblUTF7 = JudgeUTF7(bytCode, True)
        Trace.WriteLine("UTF7:" & dblUTF7)
        If dblUTF7 >= JUDGEFIX Then
            JudgeCode = "UTF7"
            Exit Function
        End If

        'SJIS
        dblSjis = JudgeSJIS(bytCode, True)
        Trace.WriteLine("SJIS:" & dblSjis)
        If dblSjis >= JUDGEFIX Then
            JudgeCode = "SJIS"
            Exit Function
        End If

        'EUC
        dblEuc = JudgeEUC(bytCode, True)
        Trace.WriteLine("EUC :" & dblEuc)
        If dblEuc >= JUDGEFIX Then
            JudgeCode = "EUC"
            Exit Function
        End If

        ' Each block returns its label only if its score is at least every other, so the highest
        ' wins and a tie goes to the earliest block in the order SJIS, UNICODE, JIS, UTF7, UTF8,
        ' EUC; SJIS and EUC both at 100 give SJIS.
        Trace.WriteLine("--------")
        '判定
        If dblSjis >= dblSjis And _
           dblSjis >= dblUnicode And _
           dblSjis >= dblJis And _
           dblSjis >= dblUTF7 And _
           dblSjis >= dblUTF8 And _
           dblSjis >= dblEuc Then
            JudgeCode = "SJIS"
            Exit Function
        End If

        If dblUnicode >= dblSjis And _
           dblUnicode >= dblUnicode And _
           dblUnicode >= dblJis And _
           dblUnicode >= dblUTF7 And _
           dblUnicode >= dblUTF8 And _
           dblUnicode >= dblEuc Then
            JudgeCode = "UNICODE"
            Exit Function
        End If

        If dblJis >= dblSjis And _
            dblJis >= dblUnicode And _
            dblJis >= dblJis And _
            dblJis >= dblUTF7 And _
            dblJis >= dblUTF8 And _
            dblJis >= dblEuc Then
            JudgeCode = "JIS"
            Exit Function
        End If

        If dblUTF7 >= dblSjis And _
           dblUTF7 >= dblUnicode And _
           dblUTF7 >= dblJis And _
           dblUTF7 >= dblUTF7 And _
           dblUTF7 >= dblUTF8 And _
           dblUTF7 >= dblEuc Then
            JudgeCode = "UTF7"
            Exit Function
        End If

        If dblUTF8 >= dblSjis And _
           dblUTF8 >= dblUnicode And _
           dblUTF8 >= dblJis And _
           dblUTF8 >= dblUTF7 And _
           dblUTF8 >= dblUTF8 And _
           dblUTF8 >= dblEuc Then
            JudgeCode = "UTF8"
            Exit Function
        End If

        If dblEuc >= dblSjis And _
           dblEuc >= dblUnicode And _
           dblEuc >= dblJis And _
           dblEuc >= dblUTF7 And _
           dblEuc >= dblUTF8 And _
           dblEuc >= dblEuc Then
            JudgeCode = "EUC"
            Exit Function
        End If


    End Function
    'SJISコード判定
    Private Function JudgeSJIS(ByRef bytCode() As Byte, Optional ByVal fixFlag As Boolean = False) As Double
        ' Lead bytes 81-9F or E0-EF with a trail byte 40-7E or 80-FC earn 4 per pair; single bytes
        ' 00-7F and A1-DF earn 1; 80, A0 and F0-FF earn nothing.
        Dim dblCode As Double
        Dim bytLen As Double
        Dim i As Long

        bytLen = JUDGESIZEMAX - 1      '調査するバイト数
        ' bytLen is the last index examined, clamped to UBound so short arrays are read to their
        ' end; every scorer opens with this clamp, and an empty array gives -1, skipping the loop.
        If bytLen > UBound(bytCode) Then
            bytLen = UBound(bytCode)
        End If

        For i = 0 To bytLen
            If (bytCode(i) >= &H81 And bytCode(i) <= &H9F) Or _
               (bytCode(i) >= &HE0 And bytCode(i) <= &HEF) Then
                '漢字コード1byte目
                If i <= UBound(bytCode) - 1 Then
                    ' A lead byte with no valid trail earns nothing, and the next byte is then
                    ' scored on its own.
                    If (bytCode(i + 1) >= &H40 And bytCode(i + 1) <= &H7E) Or _
                       (bytCode(i + 1) >= &H80 And bytCode(i + 1) <= &HFC) Then
                        dblCode += 4
                        ' Changing the loop variable skips the trail byte, since Next adds one
                        ' more.
                        i += 1
                    End If
                End If
            ElseIf bytCode(i) >= &HA1 And bytCode(i) <= &HDF Then
                '半角カナ
                dblCode += 1
            ElseIf bytCode(i) >= &H20 And bytCode(i) <= &H7E Then
                '英数字・記号
                dblCode += 1
            ElseIf (bytCode(i) >= &H0 And bytCode(i) <= &H1F) Or bytCode(i) = &H7F Then
                '制御コード
                dblCode += 1
            End If
        Next
        ' Example: 82 A0 41 is one pair and one ASCII byte, 5 points over 3 bytes, so 5*100/6 is
        ' about 83.3.
        Return dblCode * 100 / ((bytLen + 1) * 2)
    End Function
    'JISコード判定

    Private Function JudgeJIS(ByRef bytCode() As Byte, Optional ByVal fixFlag As Boolean = False) As Double

        ' Follows ISO-2022-JP escape sequences; with fixFlag set, the first recognised one returns
        ' JUDGEFIX.
        Dim dblCode As Double
        Dim bytLen As Double
        Dim i As Long
        Dim mode As JISMODE = JISMODE.ctrl


        bytLen = JUDGESIZEMAX - 1      '調査するバイト数
        If bytLen > UBound(bytCode) Then
            bytLen = UBound(bytCode)
        End If

        For i = 0 To bytLen
            ' ESC needs two bytes after it; a recognised three-byte sequence sets mode, earns 6
            ' and skips two bytes, while an unrecognised ESC earns nothing.
            If bytCode(i) = &H1B Then
                'エスケープシーケンス判定
                If i <= UBound(bytCode) - 2 Then
                    'JISエスケープシーケンス ASCII
                    If bytCode(i + 1) = &H28 And bytCode(i + 2) = &H42 Then
                        mode = JISMODE.asci
                        dblCode += 6
                        i += 2  'エスケープシーケンスは3byteなので2byte進める

                        If fixFlag Then Return JUDGEFIX
                    End If
                    'JISエスケープシーケンス 半角ﾛｰﾏ字
                    If bytCode(i + 1) = &H28 And bytCode(i + 2) = &H4A Then
                        mode = JISMODE.roma
                        dblCode += 6
                        i += 2  'エスケープシーケンスは3byteなので2byte進める

                        If fixFlag Then Return JUDGEFIX
                    End If
                    'JISエスケープシーケンス 半角カナ
                    If bytCode(i + 1) = &H28 And bytCode(i + 2) = &H49 Then
                        mode = JISMODE.kana
                        dblCode += 6
                        i += 2  'エスケープシーケンスは3byteなので2byte進める

                        If fixFlag Then Return JUDGEFIX
                    End If
                    'JISエスケープシーケンス 漢字コード(JIS78)
                    If bytCode(i + 1) = &H24 And bytCode(i + 2) = &H40 Then
                        mode = JISMODE.kanO
                        dblCode += 6
                        i += 2  'エスケープシーケンスは3byteなので2byte進める

                        If fixFlag Then Return JUDGEFIX
                    End If
                    'JISエスケープシーケンス 漢字コード(JIS83)
                    If bytCode(i + 1) = &H24 And bytCode(i + 2) = &H42 Then
                        mode = JISMODE.kanN
                        dblCode += 6
                        i += 2  'エスケープシーケンスは3byteなので2byte進める

                        If fixFlag Then Return JUDGEFIX
                    End If
                    'JISエスケープシーケンス 漢字コード(JIS90)
                    If bytCode(i + 1) = &H24 And bytCode(i + 2) = &H44 Then
                        mode = JISMODE.kanH
                        dblCode += 6
                        i += 2  'エスケープシーケンスは3byteなので2byte進める

                        If fixFlag Then Return JUDGEFIX
                    End If
                End If

            Else
                Select Case mode
                    Case JISMODE.ctrl, JISMODE.asci, JISMODE.roma
                        ' In ctrl, asci and roma every byte 00-7F earns 1 and 80-FF earns nothing.
                        If (bytCode(i) >= &H0 And bytCode(i) <= &H1F) Or bytCode(i) = &H7F Then
                            '制御コード
                            dblCode += 1
                        End If
                        If bytCode(i) >= &H20 And bytCode(i) <= &H7E Then
                            '英数字・記号１byteコード
                            dblCode += 1
                        End If
                    Case JISMODE.kana
                        If bytCode(i) >= &H21 And bytCode(i) <= &H5F Then
                            '半角カナ 1Byte
                            dblCode += 1
                        End If
                    Case JISMODE.kanO, JISMODE.kanN, JISMODE.kanH
                        '漢字コードは2byte
                        If i <= UBound(bytCode) - 1 Then
                            ' In a kanji mode the current byte and the one before it must both be
                            ' in 21-7E; a match earns 4 and skips the next byte, while a miss
                            ' earns nothing and moves on one byte.
                            If bytCode(i) >= &H21 And bytCode(i) <= &H7E And _
                               bytCode(i - 1) >= &H21 And bytCode(i - 1) <= &H7E Then
                                dblCode += 4  '2byteコードは*2なので4で加算
                                i += 1  '2バイト進める
                            End If
                        End If
                End Select
            End If
        Next

        Return dblCode * 100 / ((bytLen + 1) * 2)
    End Function
    'EUCコード判定
    Private Function JudgeEUC(ByRef bytCode() As Byte, Optional ByVal fixFlag As Boolean = False) As Double

        ' Scores EUC-JP: 8E plus A1-DF, 8F plus two A1-FE bytes, and pairs of A1-FE bytes earn 2
        ' per byte; 00-7F earns 1; 80-8D, 90-A0 and FF earn nothing.
        Dim dblCode As Double
        Dim bytLen As Double
        Dim i As Long

        bytLen = JUDGESIZEMAX - 1      '調査するバイト数
        If bytLen > UBound(bytCode) Then
            bytLen = UBound(bytCode)
        End If

        For i = 0 To bytLen
            If bytCode(i) = &H8E Then
                '半角カナ　2byteコード
                If i <= UBound(bytCode) - 1 Then
                    If bytCode(i + 1) >= &HA1 And bytCode(i + 1) <= &HDF Then
                        dblCode += 4
                        i += 1   '次へ
                    End If
                End If
            ElseIf bytCode(i) = &H8F Then
                '補助漢字　3byteコード
                If i <= UBound(bytCode) - 2 Then
                    If bytCode(i + 1) >= &HA1 And bytCode(i + 1) <= &HFE And _
                       bytCode(i + 2) >= &HA1 And bytCode(i + 2) <= &HFE Then
                        dblCode += 6
                        i += 2   '次へ
                    End If
                End If
            ElseIf bytCode(i) >= &HA1 And bytCode(i) <= &HFE Then
                '漢字コードは2byte
                If i <= UBound(bytCode) - 1 Then
                    ' Example: B0 A1 earns 4 here for 100, while JudgeSJIS counts it as two
                    ' half-width kana, 2 points and 50, so text of such pairs ranks EUC above
                    ' SJIS.
                    If bytCode(i + 1) >= &HA1 And bytCode(i + 1) <= &HFE Then
                        dblCode += 4  '2byteコードは*2なので4で加算
                        i += 1   '次へ
                    End If
                End If
            ElseIf bytCode(i) >= &H20 And bytCode(i) <= &H7E Then
                '英数字・記号１byteコード
                dblCode += 1
            ElseIf (bytCode(i) >= &H0 And bytCode(i) <= &H1F) Or bytCode(i) = &H7F Then
                '制御コード
                dblCode += 1
            End If
        Next

        Return dblCode * 100 / ((bytLen + 1) * 2)

    End Function
    'UNICODEコード判定
    Private Function JudgeUNI(ByRef bytCode() As Byte, Optional ByVal fixFlag As Boolean = False) As Double

        ' Reads bytes in pairs and judges each pair by its second byte; with fixFlag set, FF FE at
        ' the start of a pair returns JUDGEFIX.
        Dim dblCode As Double
        Dim bytLen As Double
        Dim i As Long


        bytLen = JUDGESIZEMAX - 1      '調査するバイト数
        If bytLen > UBound(bytCode) Then
            bytLen = UBound(bytCode)
        End If

        For i = 0 To bytLen
            'FxFE:BOM
            If fixFlag Then
                If bytCode(i) = &HFF Then
                    If i <= UBound(bytCode) - 1 Then
                        If bytCode(i + 1) = &HFE Then
                            Return JUDGEFIX
                        End If
                    End If
                End If
            End If

            ' Second byte 00-33, 4E-9F, D8-DF or F8-FF earns 4; 34-4D, A0-D7 or E0-F7 sets the
            ' score to 0 and stops, so the result is 0.
            If i <= UBound(bytCode) - 1 Then
                'Basic Latin		0000-007F	ラテン基本
                If bytCode(i + 1) = &H0 Then
                    dblCode += 4
                    'Lathin-1 Suplement	0080-00FF	ラテン文字補助（西欧アクセント）
                ElseIf bytCode(i + 1) >= &H1 And bytCode(i + 1) <= &H33 Then
                    dblCode += 4
                    'Latin Extended-A	0100-017F	ラテン文字拡張A
                ElseIf bytCode(i + 1) >= &H34 And bytCode(i + 1) <= &H4D Then
                    dblCode = 0
                    Exit For
                    'Latin Extended-B	0180-024F	ラテン文字拡張B
                ElseIf bytCode(i + 1) >= &H4E And bytCode(i + 1) <= &H9F Then
                    ' Example: 61 62 63 64 has second bytes 62 and 64, both here, so 8 points over
                    ' 4 bytes scores 100.
                    dblCode += 4
                    'IPA Extension	0250-02AF	IPA拡張
                ElseIf bytCode(i + 1) >= &HA0 And bytCode(i + 1) <= &HAB Then
                    dblCode = 0
                    Exit For
                    'Spacing Modifier Letters	02B0-02FF	修飾文字
                ElseIf bytCode(i + 1) >= &HAC And bytCode(i + 1) <= &HD7 Then
                    dblCode = 0
                    Exit For
                    'Combining diacritical marks Depricated	0300-036F	非推奨の結合文字
                ElseIf bytCode(i + 1) >= &HD8 And bytCode(i + 1) <= &HDF Then
                    dblCode += 4
                    'Greek		0370-03FF	ギリシア文字
                ElseIf bytCode(i + 1) >= &HE0 And bytCode(i + 1) <= &HF7 Then
                    dblCode = 0
                    Exit For
                    'Cylillic 	0400-052F	キリル文字
                ElseIf bytCode(i + 1) >= &HF8 And bytCode(i + 1) <= &HFF Then
                    dblCode += 4
                End If
                ' Skips the second byte, so pairs start at even offsets; a lone last byte is never
                ' scored but still counts in the divisor.
                i += 1
            End If
        Next

        Return dblCode * 100 / ((bytLen + 1) * 2)

    End Function

    'UTF7コード判定
    Private Function JudgeUTF7(ByRef bytCode() As Byte, Optional ByVal fixFlag As Boolean = False) As Double

        ' InStr gives a 1-based position, so InStr(...) - 1 is a character's 6-bit value and 0
        ' means the byte is not in the alphabet.
        Dim code As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"
        Dim in64Mode As Boolean

        Dim dblCode As Double
        Dim bytLen As Double
        Dim i As Long
        ' soutoCount is 0 outside a run; '+' sets it to 1 and each alphabet byte adds one.
        Dim soutoCount As Long
        Dim shou, sa, mask As Long

        bytLen = JUDGESIZEMAX - 1      '調査するバイト数
        If bytLen > UBound(bytCode) Then
            bytLen = UBound(bytCode)
        End If

        soutoCount = 0
        For i = 0 To bytLen

            ' '+' earns nothing itself; inside a run it is an ordinary alphabet byte.
            If bytCode(i) = &H2B And Not in64Mode Then
                soutoCount = 1
                in64Mode = True

            ElseIf bytCode(i) = &H2D Then
                'Base64復帰判定　
                If soutoCount <= 0 Then
                    'UTF7対象文字を１つも処理しないままハイフンが表れた
                    soutoCount += 1
                    ' A '-' outside any run earns 1 like other ASCII bytes.
                    dblCode = dblCode + (soutoCount * SingleByteWeight)

                ElseIf soutoCount = 1 Then
                    'UTF7対象文字の直後にハイフンが表れた
                    soutoCount += 1
                    ' '+-' with nothing between earns 4 for its two bytes.
                    dblCode = dblCode + (soutoCount * MultiByteWeight)

                ElseIf soutoCount >= 4 And sa < 6 And (InStr(code, Chr(bytCode(i - 1))) - 1 And mask) = 0 Then
                    'UTF7対象文字処理中にハイフンが表れた
                    soutoCount += 1
                    ' Example '+AGE-': before A, G, E soutoCount is 1, 2, 3, giving sa 6, 4, 2 and
                    ' mask 63, 15, 3; at '-' soutoCount is 4 and E's value 4 And 3 is 0, so 5*2 =
                    ' 10 points over five bytes scores 100. A '-' after one or two characters
                    ' earns nothing.
                    dblCode = dblCode + (soutoCount * MultiByteWeight)
                End If
                soutoCount = 0
                in64Mode = False
            Else
                If in64Mode Then
                    ' A byte outside the alphabet ends the run, and neither it nor the run's bytes
                    ' earn anything.
                    If InStr(code, Chr(bytCode(i))) > 0 Then
                        ' Computed from soutoCount before the increment: sa is soutoCount*6 minus
                        ' the largest multiple of 8 not above it, and mask has its low sa bits
                        ' set.
                        shou = CLng(Int(soutoCount * 6 / 8))
                        sa = soutoCount * 6 - shou * 8
                        mask = CLng(2 ^ sa - 1)
                        soutoCount += 1
                    Else
                        'UTF7対象として処理できない場合
                        soutoCount = 0
                        in64Mode = False
                    End If
                Else
                    ' Outside a run each byte 00-7F other than '+' and '-' earns 1.
                    If bytCode(i) >= &H20 And bytCode(i) <= &H7E Then
                        '英数字・記号１byteコード
                        dblCode += 1
                    ElseIf (bytCode(i) >= &H0 And bytCode(i) <= &H1F) Or bytCode(i) = &H7F Then
                        '制御コード
                        dblCode += 1
                    End If
                End If

            End If
        Next

        Return dblCode * 100 / ((bytLen + 1) * 2)

    End Function

    'UTF8コード判定
    Private Function JudgeUTF8(ByRef bytCode() As Byte, Optional ByVal fixFlag As Boolean = False) As Double

        ' Matches lead bytes to the continuation bytes 80-BF they need; with fixFlag set, EF BB BF
        ' at any position the loop reaches returns JUDGEFIX.
        Dim dblCode As Double
        Dim bytLen As Double
        Dim i As Long


        bytLen = JUDGESIZEMAX - 1      '調査するバイト数
        If bytLen > UBound(bytCode) Then
            bytLen = UBound(bytCode)
        End If
        For i = 0 To bytLen
            'EF BB BF:BOM
            If fixFlag Then
                If bytCode(i) = &HEF Then
                    If i <= UBound(bytCode) - 2 Then
                        If bytCode(i + 1) = &HBB And bytCode(i + 2) = &HBF Then
                            Return JUDGEFIX
                        End If
                    End If
                End If
            End If
            '５バイトコード
            If (bytCode(i) And &HFC) = &HFC Then
                If i <= UBound(bytCode) - 5 Then
                    If bytCode(i + 1) >= &H80 And bytCode(i + 1) <= &HBF And _
                       bytCode(i + 2) >= &H80 And bytCode(i + 2) <= &HBF And _
                       bytCode(i + 3) >= &H80 And bytCode(i + 3) <= &HBF And _
                       bytCode(i + 4) >= &H80 And bytCode(i + 4) <= &HBF And _
                       bytCode(i + 5) >= &H80 And bytCode(i + 5) <= &HBF Then
                        dblCode += 12
                        i += 5
                    End If
                End If
            ElseIf (bytCode(i) And &HF8) = &HF8 Then
                '４バイトコード
                If i <= UBound(bytCode) - 4 Then
                    If bytCode(i + 1) >= &H80 And bytCode(i + 1) <= &HBF And _
                       bytCode(i + 2) >= &H80 And bytCode(i + 2) <= &HBF And _
                       bytCode(i + 3) >= &H80 And bytCode(i + 3) <= &HBF And _
                       bytCode(i + 4) >= &H80 And bytCode(i + 4) <= &HBF Then
                        dblCode += 10
                        i += 4
                    End If
                End If
            ElseIf (bytCode(i) And &HF0) = &HF0 Then
                '３バイトコード
                If i <= UBound(bytCode) - 3 Then
                    If bytCode(i + 1) >= &H80 And bytCode(i + 1) <= &HBF And _
                       bytCode(i + 2) >= &H80 And bytCode(i + 2) <= &HBF And _
                       bytCode(i + 3) >= &H80 And bytCode(i + 3) <= &HBF Then
                        dblCode += 8
                        i += 3
                    End If
                End If
            ElseIf (bytCode(i) And &HE0) = &HE0 Then
                '２バイトコード
                If i <= UBound(bytCode) - 2 Then
                    If bytCode(i + 1) >= &H80 And bytCode(i + 1) <= &HBF And _
                       bytCode(i + 2) >= &H80 And bytCode(i + 2) <= &HBF Then
                        ' Example: E3 81 82 earns 6 over three bytes, so text made only of such
                        ' units scores 100.
                        dblCode += 6
                        i += 2
                    End If
                End If
            ElseIf (bytCode(i) And &HC0) = &HC0 Then
                '１バイトコード
                If i <= UBound(bytCode) - 1 Then
                    If bytCode(i + 1) >= &H80 And bytCode(i + 1) <= &HBF Then
                        dblCode += 4
                        i += 1
                    End If
                End If
            ElseIf bytCode(i) >= &H20 And bytCode(i) <= &H7E Then
                '英数字・記号　１バイト
                dblCode += 1
            ElseIf (bytCode(i) >= &H0 And bytCode(i) <= &H1F) Or bytCode(i) = &H7F Then
                '制御コード
                dblCode += 1
            End If
        Next

        ' Stray 80-BF bytes and lead bytes lacking valid continuations earn nothing but still
        ' count in the divisor.
        Return dblCode * 100 / ((bytLen + 1) * 2)
    End Function
End Module
