' Validates the entry form before a record is saved and returns True only when saving may go
' ahead. It works in two phases. The first phase runs hard checks on each required field; a
' failing field is painted red, its message is appended to szMsgAry, it is passed to
' losubCheckFirstErr and iErrFlg is set, while a passing field is repainted. If any hard check
' failed, the collected messages are shown at once and the recorded control gets focus. The second
' phase runs warnings, each answered through a Yes/No box: the insurer-number check digit, the
' self-paid amount against an amount computed from the settings table, and a duplicate-record
' count; answering No focuses a related control and returns False.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Frm_Entry
    Inherits System.Windows.Forms.Form

    '*********************************************************************************
    '** Subプロシージャ名 : Private Function lofncInputCheck() As Boolean
    '**
    '** 機能              : 内容チェックを行う。
    '**
    '** 返り値            : 正常時 : True  異常時 : False
    '**
    '*********************************************************************************
    Private Function lofncInputCheck() As Boolean

        ' Despite its prefix this is a flag. It turns True once any birth-date part is blank or
        ' the built date is invalid, and that skips the later comparisons that need a complete
        ' date.
        Dim szDiagDate As Boolean
        ' Holds the first-treatment year-month text, built once for the month comparison and again
        ' for the duplicate query.
        Dim szDiagFrom As String

        Dim szErrMsgNo As Short ' エラーメッセージを格納
        Dim szDateWork As String
        ' The result stays False on every exit through L0 and becomes True only after all checks
        ' and confirmations pass.
        lofncInputCheck = False

        ' Stays empty unless all three birth-date parts are filled.
        szDateWork = ""


        '初期化
        typ_FirstErr.obErrControl = Nothing
        ' The shared error state is reset on each run so that messages and the first-error control
        ' from an earlier run do not carry over.
        typ_FirstErr.szErrMsgNo = ""
        szMsgAry = ""
        ' iErrFlg is never cleared again after this line, so a single failure anywhere stops the
        ' function before the warning phase.
        iErrFlg = 0

        '----------------------------------------------------------------------
        '' 必須入力エラー  氏名未入力時
        '新規時

        ' Nothingチェック関数かますべし
        If IsDBNull(Txt_Name.Text) Or Trim(Txt_Name.Text) = "" Then
            ' ERR01 takes the field label as its argument, and the message text is added to
            ' szMsgAry.
            Call lofncComMessageArray("ERR01", szMsgAry, False, "氏名", "")
            ' The order of these checks sets the order in which failing controls reach
            ' losubCheckFirstErr, and that feeds the focus target used at L0.
            Call losubCheckFirstErr(typ_FirstErr, Txt_Name, "ERR01", "氏名", "")
            ' This red-highlight pattern repeats for every failed field below.
            Txt_Name.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            ' Each passing branch calls losubEntRepaint to restore the control's normal look,
            ' undoing the red from an earlier run.
            Call losubEntRepaint(Me, Txt_Name)
        End If

        '----------------------------------------------------------------------
        '生年月日チェック
        ' 生年月日(年)
        ' 生年月日(月)
        ' 生年月日(日)

        szDiagDate = False
        ' Text is a String, so IsDBNull is False here and the trimmed-empty test decides. Or
        ' evaluates both sides.
        If IsDBNull(Txt_BD_Y.Text) Or Trim(Txt_BD_Y.Text) = "" Then
            Call lofncComMessageArray("ERR01", szMsgAry, False, "生年月日(年)", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_BD_Y, "ERR01", "生年月日(年)", "")
            Txt_BD_Y.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1

            ' Any blank part blocks the date build and every comparison that uses it.
            szDiagDate = True
        Else
            Call losubEntRepaint(Me, Txt_BD_Y)
        End If

        If IsDBNull(Txt_BD_M.Text) Or Trim(Txt_BD_M.Text) = "" Then
            Call lofncComMessageArray("ERR01", szMsgAry, False, "生年月日(月)", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_BD_M, "ERR01", "生年月日(月)", "")
            Txt_BD_M.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1

            szDiagDate = True
        Else
            Call losubEntRepaint(Me, Txt_BD_M)
        End If

        If IsDBNull(Txt_BD_D.Text) Or Trim(Txt_BD_D.Text) = "" Then
            Call lofncComMessageArray("ERR01", szMsgAry, False, "生年月日(日)", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_BD_D, "ERR01", "生年月日(日)", "")
            Txt_BD_D.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1

            szDiagDate = True
        Else
            Call losubEntRepaint(Me, Txt_BD_D)
        End If

        If Not szDiagDate Then
            ' Example: with Txt_BD empty and parts "1980", "4", "1", this gives "1980年4月1日", which
            ' IsDate then tests.
            szDateWork = Txt_BD.Text & Txt_BD_Y.Text & "年" & Txt_BD_M.Text & "月" & Txt_BD_D.Text & "日"

            ' 生年月日が日付かチェック
            If Not IsDate(szDateWork) Then
                ' An invalid date colours all three parts but passes only the year box as the
                ' error control.
                Call lofncComMessageArray("ERR02", szMsgAry, False, "生年月日", "")
                Call losubCheckFirstErr(typ_FirstErr, Txt_BD_Y, "ERR02", "生年月日", "")
                Txt_BD_Y.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                Txt_BD_M.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                Txt_BD_D.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                iErrFlg = 1

                ' Setting the flag here keeps an unparseable date out of the month comparisons
                ' below.
                szDiagDate = True
            Else
                Call losubEntRepaint(Me, Txt_BD_Y)
                Call losubEntRepaint(Me, Txt_BD_M)
                Call losubEntRepaint(Me, Txt_BD_D)
            End If

        End If

        If Not szDiagDate Then
            Dim szReqWork As String
            ' Txt_Request is not validated in this function, and its text is formatted as it
            ' stands.
            szReqWork = VB6.Format(Txt_Request.Text, "yyyy/mm")

            ' 生年月日が請求月より後でないかをチェック
            If VB6.Format(szDateWork, "yyyy/mm") > szReqWork Then
                Call lofncComMessageArray("ERR03", szMsgAry, False, "生年月日", "")
                Call losubCheckFirstErr(typ_FirstErr, Txt_BD_Y, "ERR03", "生年月日", "")
                Txt_BD_Y.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                Txt_BD_M.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                Txt_BD_D.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                iErrFlg = 1
            Else
                Call losubEntRepaint(Me, Txt_BD_Y)
                Call losubEntRepaint(Me, Txt_BD_M)
                Call losubEntRepaint(Me, Txt_BD_D)
            End If

        End If

        '----------------------------------------------------------------------
        '診療年月とそれ以前とは入力不可
        ' 初療年月
        ' 診療期間 (Any)
        ' 診療期間 (First)
        If Not szDiagDate Then
            ' Unlike the query text built further down, this version trims the year and month.
            ' Those fields are not checked for blanks before this point.
            szDiagFrom = Txt_Diagonosis.Text & Trim(Txt_Diagonosis_Y.Text) & "年" & Trim(Txt_Diagonosis_M.Text) & "月"
            ' A first-treatment month earlier than the birth month raises ERR06 and marks the
            ' birth-date boxes, not the treatment boxes.
            If VB6.Format(szDiagFrom, "yyyy/mm") < VB6.Format(szDateWork, "yyyy/mm") Then
                Call lofncComMessageArray("ERR06", szMsgAry, False, "", "")
                Call losubCheckFirstErr(typ_FirstErr, Txt_BD_Y, "ERR06", "", "")
                Txt_BD_Y.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                Txt_BD_M.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                Txt_BD_D.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
                iErrFlg = 1
            ElseIf VB6.Format(szDateWork, "yyyy/mm") <= VB6.Format(Txt_Request.Text, "yyyy/mm") Then
                ' A birth month after the claim month keeps its red from the check above.
                Call losubEntRepaint(Me, Txt_BD_Y)
                ' The repaint of the three parts is shared with the branch above.
                Call losubEntRepaint(Me, Txt_BD_M)
                Call losubEntRepaint(Me, Txt_BD_D)
            End If
        End If
        '----------------------------------------------------------------------
        '' 必須入力エラー  保険未入力時
        ' Nothingチェック関数かますべし
        If IsDBNull(Cbo_Insurance.Text) Or Trim(Cbo_Insurance.Text) = "" Then
            ' The combo's visible text is tested, not its selected index.
            Call lofncComMessageArray("ERR01", szMsgAry, False, "保険", "")
            Call losubCheckFirstErr(typ_FirstErr, Cbo_Insurance, "ERR01", "保険", "")
            Cbo_Insurance.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            Call losubEntRepaint(Me, Cbo_Insurance)
        End If

        ' Nothingチェック関数かますべし
        If IsDBNull(Txt_InsuranceNo.Text) Or Trim(Txt_InsuranceNo.Text) = "" Then
            Call lofncComMessageArray("ERR01", szMsgAry, False, "保険者番号", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_InsuranceNo, "ERR01", "保険者番号", "")
            Txt_InsuranceNo.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            Call losubEntRepaint(Me, Txt_InsuranceNo)
        End If

        ' Nothingチェック関数かますべし
        If IsDBNull(Txt_Rate.Text) Or Trim(Txt_Rate.Text) = "" Then
            Call lofncComMessageArray("ERR01", szMsgAry, False, "割合", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_Rate, "ERR01", "割合", "")
            Txt_Rate.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            Call losubEntRepaint(Me, Txt_Rate)
        End If

        ' Nothingチェック関数かますべし
        If IsDBNull(Txt_Total.Text) Or Trim(Txt_Total.Text) = "" Then
            ' The label in the message comes from Lbl_Mark.Text, so the message names whatever
            ' that label currently shows.
            Call lofncComMessageArray("ERR01", szMsgAry, False, Lbl_Mark.Text, "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_Total, "ERR01", Lbl_Mark.Text, "")
            Txt_Total.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
            'UPGRADE_WARNING: 型 Double のオーバーフローをチェックできません。
        ElseIf CDec(Txt_Total.Text) > "2,147,483,647" Then
            ' Under Option Strict Off the string literal is converted to a number for the
            ' comparison. Totals above the Int32 maximum 2,147,483,647 get ERR05.
            Call lofncComMessageArray("ERR05", szMsgAry, False, Lbl_Mark.Text, "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_Total, "ERR05", Lbl_Mark.Text, "")
            Txt_Total.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            ' Only a non-blank total within the limit is repainted.
            Call losubEntRepaint(Me, Txt_Total)

        End If

        '----------------------------------------------------------------------
        ' Nothingチェック関数かますべし
        If IsDBNull(Txt_Payment.Text) Or Trim(Txt_Payment.Text) = "" Then
            Call lofncComMessageArray("ERR01", szMsgAry, False, "自己負担支払額", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_Payment, "ERR01", "自己負担支払額", "")
            Txt_Payment.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            Call losubEntRepaint(Me, Txt_Payment)
        End If

        '----------------------------------------------------------------------
        '' int(6)にも引っかかる?
        ' Nothingチェック関数かますべし
        If Len(Txt_PublicPay1.Text) >= 3 Then
            ' Length counts characters, so a public-pay code may be at most two characters long;
            ' "12" passes and "123" fails.
            Call lofncComMessageArray("ERR01", szMsgAry, False, "公費1", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_PublicPay1, "ERR01", "公費1", "")
            Txt_PublicPay1.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            Call losubEntRepaint(Me, Txt_PublicPay1)
        End If

        '----------------------------------------------------------------------
        If Not IsDBNull(Txt_PublicPay1.Text) And Txt_PublicPay1.Text <> "" And Not IsNumeric(Txt_PublicPay1.Text) Then
            ' Non-numeric text gets ERR02 as well. The repaint in the ElseIf runs only when the
            ' text is shorter than 3, so red from the length check stays.
            Call lofncComMessageArray("ERR02", szMsgAry, False, "公費1", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_PublicPay1, "ERR02", "公費1", "")
            Txt_PublicPay1.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        ElseIf Len(Txt_PublicPay1.Text) < 3 Then
            Call losubEntRepaint(Me, Txt_PublicPay1)
        End If

        '----------------------------------------------------------------------
        '' int(6)にも引っかかる?
        ' Nothingチェック関数かますべし'
        If Len(Txt_PublicPay2.Text) >= 3 Then
            ' Code 2 has the same two-character limit as code 1.
            Call lofncComMessageArray("ERR02", szMsgAry, False, "公費2", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_PublicPay2, "ERR02", "公費2", "")
            Txt_PublicPay2.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        Else
            Call losubEntRepaint(Me, Txt_PublicPay2)
        End If

        '----------------------------------------------------------------------
        If Not IsDBNull(Txt_PublicPay2.Text) And Txt_PublicPay2.Text <> "" And Not IsNumeric(Txt_PublicPay2.Text) Then
            ' An empty code 2 is allowed; only non-empty non-numeric text fails here.
            Call lofncComMessageArray("ERR02", szMsgAry, False, "公費2", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_PublicPay2, "ERR02", "公費2", "")
            Txt_PublicPay2.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        ElseIf Len(Txt_PublicPay2.Text) < 3 Then
            Call losubEntRepaint(Me, Txt_PublicPay2)
        End If

        ' A code 2 without a code 1 is an error, and both boxes are marked red.
        If (IsDBNull(Txt_PublicPay1.Text) Or Txt_PublicPay1.Text = "") And ((Not IsDBNull(Txt_PublicPay2.Text)) And Txt_PublicPay2.Text <> "") Then
            Call lofncComMessageArray("ERR02", szMsgAry, False, "公費2", "")
            Call losubCheckFirstErr(typ_FirstErr, Txt_PublicPay2, "ERR02", "公費2", "")
            Txt_PublicPay1.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            Txt_PublicPay2.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
            iErrFlg = 1
        ElseIf Len(Txt_PublicPay2.Text) < 3 And (Txt_PublicPay2.Text = "" Or IsNumeric(Txt_PublicPay2.Text)) Then
            ' Code 2 keeps the red from its own checks above.
            Call losubEntRepaint(Me, Txt_PublicPay2)
        End If

        ' 一件でもあれば,エラーLにジャンプしてMSGDSPする.
        If iErrFlg = 1 Then
            ' After all the per-field appends, the same helper is called once more with True, an
            ' empty code and the collected szMsgAry.
            szErrMsgNo = lofncComMessageArray("", szMsgAry, True)
            GoTo L0

        End If

        '----------------------------------------------------------------------
        'Warningチェック
        '保険者番号チェック
        Dim szNo As String
        ' iRet is a String that first builds the prompt and then holds MsgBox's result as text. 7
        ' is the value of MsgBoxResult.No, hence the "7" comparisons.
        Dim iRet As String

        'チェックデジット計算

        If Txt_Insurance.Text = "1" Then
            ' The check digit is verified only when Txt_Insurance is "1". Example: "12345678"
            ' loses its last character to give "1234567"; 11 zeros are prefixed, and Right 10
            ' gives "0001234567".
            szNo = "00000000000" & Microsoft.VisualBasic.Left(Trim(Txt_InsuranceNo.Text), Len(Txt_InsuranceNo.Text) - 1)
            szNo = Microsoft.VisualBasic.Right(szNo, 10)

            ' The computed digit is compared as text with the last character, which is "8" in the
            ' example.
            If lofncCheckDigit(szNo) <> Microsoft.VisualBasic.Right(Trim(Txt_InsuranceNo.Text), 1) Then
                iRet = ""
                iRet = iRet & "保険者番号が間違っています。" & vbCr
                iRet = iRet & "登録してもよろしいですか？" & vbCr
                'UPGRADE_WARNING: MsgBox の新しい動作をクリックしてコード アップグレード ヘルパから取得して、詳細をご覧ください。
                iRet = MsgBox(iRet, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "入力チェック")
                ' On No the insurer number is focused. iErrFlg is 0, so L0 adds no focus and the
                ' result stays False.
                If iRet = CStr(7) Then
                    Me.Txt_InsuranceNo.Focus()
                    GoTo L0
                End If
            End If
        End If

        '----------------------------------------------------------------------
        '求められる請求金額
        '自療の場合
        '点数による請求点数なら
        Dim rec As DAO.Recordset
        Dim recCnt As DAO.Recordset

        '請求区分  点数による請求点数なら
        rec = gbSess.OpenRecordset("SELECT type,tencd FROM T_設定 ", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        ' The first row of T_設定 decides how the total is read. When type is 1 and tencd is not
        ' "6", Txt_Total is treated as points, and each point is worth 10.
        If (rec.Fields("type").Value = 1) And (rec.Fields("tencd").Value <> "6") Then
            ' Example: 1000 points at rate 3 gives 1000×10 = 10000, then 10000×3×10/100 = 3000. A
            ' payment of 3050 passes, while 3200 differs by 200 and warns.
            Dim Charge As Decimal
            '請求金額の10分率
            Charge = CDec(Txt_Total.Text) * 10
            '１０分率 * 割 * 10
            Charge = Charge * CDec(Txt_Rate.Text) * 10 / 100
            '差額が100円以上
            If (CDec(Txt_Payment.Text) - Charge > 100) Or (CDec(Txt_Payment.Text) - Charge < -100) Then
                iRet = ""
                iRet = iRet & "合計点数より求めた金額と自己負担支払額に差額が発生しています。" & vbCr
                iRet = iRet & "登録してもよろしいですか？" & vbCr
                'UPGRADE_WARNING: MsgBox の新しい動作をクリックしてコード アップグレード ヘルパから取得して、詳細をご覧ください。
                iRet = MsgBox(iRet, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "入力チェック")
                If iRet = CStr(7) Then
                    Me.Txt_Total.Focus()
                    ' rec is closed here because leaving through GoTo skips the close further
                    ' down.
                    rec.Close()
                    GoTo L0
                End If
            End If
        Else
            ' Otherwise the total is already an amount. For example, 10000 at rate 3 gives 3000.
            Dim Charge As Decimal
            '請求金額
            Charge = CDec(Txt_Total.Text)
            '非１０分率 * 割 * 10
            Charge = Charge * CDec(Txt_Rate.Text) * 10 / 100
            '差額が100円以上
            If (CDec(Txt_Payment.Text) - Charge > 100) Or (CDec(Txt_Payment.Text) - Charge < -100) Then
                iRet = ""
                iRet = iRet & "請求金額より求めた金額と自己負担支払額に差額が発生しています。" & vbCr
                iRet = iRet & "登録してもよろしいですか？" & vbCr
                'UPGRADE_WARNING: MsgBox の新しい動作をクリックしてコード アップグレード ヘルパから取得して、詳細をご覧ください。
                iRet = MsgBox(iRet, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "入力チェック")
                If iRet = CStr(7) Then
                    Me.Txt_Total.Focus()
                    rec.Close()
                    GoTo L0
                End If
            End If
        End If

        rec.Close()
        ' The settings table is reopened to read tencd. The duplicate check is skipped when tencd
        ' is "4".
        rec = gbSess.OpenRecordset("SELECT tencd FROM T_設定 ", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rec.Fields("tencd").Value <> "4" Then

            szDiagFrom = Txt_Diagonosis.Text & Txt_Diagonosis_Y.Text & "年" & Txt_Diagonosis_M.Text & "月"
            ' This gives the first day of the treatment month, for example "2023/04/01", used
            ' between # marks as an Access date literal.
            szDiagFrom = VB6.Format(szDiagFrom, "yyyy/mm") & "/01"
            Dim strSql As String
            strSql = ""
            ' The query counts rows with the same city code, recipient, treatment month, treatment
            ' value, insurance, insurer number, hospitalization and claim month.
            strSql = strSql & " SELECT count(*) AS Cnt FROM T_データ"

            ' Single quotes in text values are doubled so that they stay inside the string
            ' literal.
            strSql = strSql & "  WHERE code = '" & Replace(Txt_City.Text, "'", "''") & "'"
            strSql = strSql & "    AND recipient = '" & Replace(Txt_Recipient.Text, "'", "''") & "'"
            strSql = strSql & "    AND diagnosis = #" & szDiagFrom & "#"

            If Trim(Txt_Treatment.Text) = "" Then
                ' A blank treatment matches NULL rows, because "= value" cannot match NULL.
                strSql = strSql & "    AND treatment is null"
            Else
                ' A non-blank treatment is written as a number through CDbl, so non-numeric text
                ' raises an error here.
                strSql = strSql & "    AND treatment = " & CStr(CDbl(Trim(Txt_Treatment.Text)))
            End If

            ' Insurance and hospitalization are matched by the ItemData of the selected combo
            ' items, not by their display text.
            strSql = strSql & "    AND insurance = " & VB6.GetItemData(Cbo_Insurance, Cbo_Insurance.SelectedIndex)
            strSql = strSql & "    AND insurance_no = '" & Replace(Txt_InsuranceNo.Text, "'", "''") & "'"
            strSql = strSql & "    AND hospitalization = " & VB6.GetItemData(Cbo_Hospitalization, Cbo_Hospitalization.SelectedIndex)
            ' The claim month is likewise turned into the first day of that month.
            strSql = strSql & "    AND request = #" & VB6.Format(Txt_Request.Text, "yyyy/mm") & "/01#"


            recCnt = gbSess.OpenRecordset(strSql, DAO.RecordsetTypeEnum.dbOpenSnapshot)

            If Not recCnt.EOF = True Then
                ' In 新規 mode a single match already warns. In any other mode only two or more
                ' matches warn, which leaves room for one matching row.
                If (recCnt.Fields("Cnt").Value >= 2) _
                    Or ((recCnt.Fields("Cnt").Value = 1) And (Lbl_EditMode.Text = "新規")) Then
                    iRet = ""
                    iRet = iRet & "同一の診療データが存在します。このまま登録してもよろしいですか？" & vbCrLf
                    iRet = iRet & "（参照ボタンで確認できます。）" & vbCr

                    'UPGRADE_WARNING: MsgBox の新しい動作をクリックしてコード アップグレード ヘルパから取得して、詳細をご覧ください。
                    iRet = MsgBox(iRet, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "入力チェック")
                    If iRet = CStr(7) Then
                        ' On No both recordsets are closed before the jump, because the shared
                        ' cleanup is skipped.
                        Me.Cmd_Link.Focus()
                        recCnt.Close()
                        recCnt = Nothing
                        rec.Close()
                        rec = Nothing
                        GoTo L0
                    End If
                End If
            End If

            recCnt.Close()
            recCnt = Nothing

        End If

        ' rec is still open here on both the skipped and the executed duplicate-check paths.
        rec.Close()
        rec = Nothing

        lofncInputCheck = True

        Exit Function

' L0 is reached either after hard errors (iErrFlg 1) or after a No on a warning (iErrFlg 0, focus
' already moved). In both cases the function returns False.
L0:
        If iErrFlg = 1 Then
            ' This relies on the losubCheckFirstErr calls above having stored a control, since
            ' obErrControl was reset to Nothing at the start.
            typ_FirstErr.obErrControl.Focus()
        End If
    End Function
End Class
