''' <summary>
''' Validates a license code by building the full list of accepted codes in memory on every call,
''' checking the given string against it, and then mapping the code's four-character prefix to a
''' licence level. Two fixed codes are added first, then five loops each generate a consecutive run
''' of codes from a prefix string, a starting number and a suffix string, 23,008 entries in all. The
''' result is 0 for a code not in the list and 1, 3, 5, 10 or 100 otherwise. Any exception is
''' rethrown unchanged.
''' </summary>
Public Class WelratorLicense

#Region "ライセンスチェック処理"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     ライセンスコードチェック処理 </summary>
    ''' <param name="Code"> チェック対象コード </param>
    ''' <returns>   0       : 不正
    '''             1～     : 正常
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     2018/09/29  新規作成
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Public Shared Function CodeCheck(ByVal Code As String) As Integer
        CodeCheck = 0
        Try
            Dim LAL As ArrayList = New ArrayList
            Dim HDA As String = ""

            '＜ダミーコード＞
            LAL.Add("0000-0000-0000I")      '試用使用可能(MACADDRESS[0000-0000-0000])
            LAL.Add("9999-9999-99999")      '試用使用可能(MACADDRESS[9999-9999-9999])

            '＜無料ライセンス＞1000シリアルは使用できない

            '   MACADDRESSは0000-0000-0000から始まる18000種
            '   MACADDRESSは9999-9999-9999から始まる 500種
            Dim HDB As String = "3501"
            Dim HDM As Decimal = 305517
            Dim HDK As String = "35A"
            Dim HDCNT As Integer = 0
            Do
                ' Each code is prefix, number and suffix concatenated; the whole-number Decimal
                ' turns into its plain digits, so a six-digit number gives a 13-character string.
                ' The next line cuts that string into 4, 4 and 5 characters joined by hyphens, the
                ' same shape as the fixed codes.
                HDA = HDB & (HDM + HDCNT) & HDK
                HDA = WelratorFunc.Left(HDA, 4) & "-" & WelratorFunc.Mid(HDA, 5, 4) & "-" & WelratorFunc.Right(HDA, 5)
                LAL.Add(HDA)
                ' Because the test follows the increment and uses <=, the loop adds counts 0
                ' through 18000, which is 18001 codes. The later loops likewise add 2001, 2001,
                ' 501 and 501.
                HDCNT += 1
            Loop While (HDCNT <= 18000)

            '   MACADDRESSは0000-0000-0000から始まる 2000種
            '   MACADDRESSは9999-9999-9999から始まる  500種
            HDB = "5203"
            HDM = 151569
            HDK = "86C"
            HDCNT = 0
            Do
                HDA = HDB & (HDM + HDCNT) & HDK
                HDA = WelratorFunc.Left(HDA, 4) & "-" & WelratorFunc.Mid(HDA, 5, 4) & "-" & WelratorFunc.Right(HDA, 5)
                LAL.Add(HDA)
                HDCNT += 1
            Loop While (HDCNT <= 2000)

            '   MACADDRESSは0000-0000-0000から始まる 2000種
            '   MACADDRESSは9999-9999-9999から始まる  500種
            HDB = "7205"
            HDM = 813971
            HDK = "62E"
            HDCNT = 0
            Do
                HDA = HDB & (HDM + HDCNT) & HDK
                HDA = WelratorFunc.Left(HDA, 4) & "-" & WelratorFunc.Mid(HDA, 5, 4) & "-" & WelratorFunc.Right(HDA, 5)
                LAL.Add(HDA)
                HDCNT += 1
            Loop While (HDCNT <= 2000)

            '   MACADDRESSは0000-0000-0000から始まる  500種
            '   MACADDRESSは9999-9999-9999から始まる  100種
            HDB = "6410"
            HDM = 703090
            HDK = "55J"
            HDCNT = 0
            Do
                HDA = HDB & (HDM + HDCNT) & HDK
                HDA = WelratorFunc.Left(HDA, 4) & "-" & WelratorFunc.Mid(HDA, 5, 4) & "-" & WelratorFunc.Right(HDA, 5)
                LAL.Add(HDA)
                HDCNT += 1
            Loop While (HDCNT <= 500)

            '   MACADDRESSは0000-0000-0000から始まる  500種
            '   MACADDRESSは9999-9999-9999から始まる  100種
            HDB = "88A0"
            HDM = 675319
            HDK = "28Z"
            HDCNT = 0
            Do
                HDA = HDB & (HDM + HDCNT) & HDK
                HDA = WelratorFunc.Left(HDA, 4) & "-" & WelratorFunc.Mid(HDA, 5, 4) & "-" & WelratorFunc.Right(HDA, 5)
                LAL.Add(HDA)
                HDCNT += 1
            Loop While (HDCNT <= 500)

            ' ArrayList.Contains uses string equality, so the code must match exactly, including
            ' hyphens and letter case. No entry in the list is Nothing, so a Nothing code also
            ' returns 0 here.
            If (LAL.Contains(Code) = False) Then            'ライセンスコード不正
                Return 0
            ElseIf (WelratorFunc.Left(Code, 4) = "88A0") Then  'デベロッパー(1分)
                Return 100
            ElseIf (WelratorFunc.Left(Code, 4) = "6410") Then  'デベロッパー(1か月)
                Return 10
            ElseIf (WelratorFunc.Left(Code, 4) = "7205") Then  'オールインワン
                Return 5
            ElseIf (WelratorFunc.Left(Code, 4) = "5203") Then  '会計顧問(印刷Peke印1000枚)
                Return 3
            Else                                            '会計顧問(30日)
                Return 1
            End If


        Catch Ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace intact, so
            ' the caller sees exactly what was raised.
            Throw
        End Try
    End Function

#End Region

End Class
