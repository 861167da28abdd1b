Imports Xunit

''' <summary>Job 6: the branch claims of 入力 (Cmd_Link, Frm_SubEntry).</summary>
Public Class BranchTests
    <Fact>
    Public Sub BranchesAreListedAddedAndLoadedForCorrection()
        ' Person 000012346 has branches 1 and 2 on the same 平成24年5月 claim month. Branch 1 has
        ' hospitalization 2 and treatment 11, and branch 2 has hospitalization 1 and treatment 10,
        ' so defaults shown later can be told apart from either branch.
        Db.Fresh(Db.Settings &
                 "INSERT INTO T_基本 VALUES ('6', '000012346', '山田花子', '1980-04-01 00:00:00', 1, '06123459', 3, NULL, NULL);" &
                 "INSERT INTO T_データ VALUES ('6', '000012346', '2012-05-01 00:00:00', 1, 1234, 3700, '2012-06-01 00:00:00', 1, '06123459', 2, 3, 11, NULL, NULL);" &
                 "INSERT INTO T_データ VALUES ('6', '000012346', '2012-05-01 00:00:00', 2, 500, 1500, '2012-06-01 00:00:00', 1, '06123459', 1, 3, 10, NULL, NULL);")
        Dim log As New List(Of String)
        Dim entry As Frm_Entry = Nothing
        ' This is read only after a return from Frm_SubEntry, and by then the first form script
        ' has already set entry.
        Dim fields = Function() String.Join(",", entry.Txt_Eda.Text, entry.Lbl_EditMode.Text, entry.Cmd_Del.Enabled, entry.Txt_Name.Text, entry.Cbo_Hospitalization.Text, entry.Txt_Total.Text, entry.Txt_Payment.Text, entry.Txt_Treatment.Text)
        ' The scripts and answers are listed in the order the test expects forms and message
        ' boxes: menu, entry, three openings of Frm_SubEntry, then Yes to the delete question, Ok
        ' to its notice and Yes to 終了.
        Dim robot As New Robot(
            Db.Menu(Function(menu) menu.Cmd_Entry),
            New Action(Of Form)(Sub(form)
                                    entry = CType(form, Frm_Entry)
                                    EntryTests.Keys(entry, "12346", "24", "05")
                                    ' With two branches stored, the next branch number, 3, is
                                    ' offered and Cmd_Link is enabled.
                                    log.Add(entry.Txt_Eda.Text & "," & entry.Cmd_Link.Enabled)
                                    ' On the first visit the list is logged and 追加 is pressed. The
                                    ' entry comes back as new branch 3 with 2:外来 and treatment 10,
                                    ' which match the settings' hospitalization 2 and treatment 10
                                    ' rather than either stored branch.
                                    entry.Cmd_Link.PerformClick()
                                    log.Add(fields())
                                    ' The second visit only presses Cmd_modoru, so every logged
                                    ' field must be unchanged.
                                    entry.Cmd_Link.PerformClick()
                                    log.Add(fields())
                                    ' The third visit double-clicks row 1, which loads branch 2 in
                                    ' 修正 mode with Cmd_Del enabled; its 1500 payment shows as
                                    ' 1,500.
                                    entry.Cmd_Link.PerformClick()
                                    log.Add(fields())
                                    ' The Yes and Ok answers that follow the Frm_SubEntry scripts
                                    ' go to this delete, leaving only eda 1 in T_データ.
                                    entry.Cmd_Del.PerformClick()
                                    entry.Cmd_End.PerformClick()
                                End Sub),
            New Action(Of Form)(Sub(form)
                                    With CType(form, Frm_SubEntry)
                                        ' Rows 0 and 1 carry the two branches, and row 2 must be
                                        ' hidden and blank.
                                        For i As Short = 0 To 2
                                            log.Add(String.Join(",", .Txt_edaban(i).Visible, .Txt_edaban(i).Text, .Txt_simei(i).Text, .Txt_hoken(i).Text, .Txt_goukei(i).Text, .Txt_jiko(i).Text))
                                        Next
                                        .Cmd_tuika.PerformClick()
                                    End With
                                End Sub),
            New Action(Of Form)(Sub(form) CType(form, Frm_SubEntry).Cmd_modoru.PerformClick()),
            New Action(Of Form)(Sub(form) Keyboard.DoubleClick(CType(form, Frm_SubEntry).Txt_edaban(1))),
            MsgBoxResult.Yes, MsgBoxResult.Ok, MsgBoxResult.Yes)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        ' The log joins values with commas, so formatted amounts split in two, as 1234 becomes
        ' "1,234".
        Assert.Equal({"3,True",
                      "True,1,山田花子,06123459,1,234,3,700", "True,2,山田花子,06123459,500,1,500", "False,,,,,",
                      "3,新規,False,山田花子,2:外来,,,10",
                      "3,新規,False,山田花子,2:外来,,,10",
                      "2,修正,True,山田花子,1:入院,500,1,500,10"}, log)
        ' Index 1 is the notice; index 0 is the delete question before it.
        Assert.Equal("削除しました。" & vbCr, robot.Messages(1))
        Assert.Equal({"1"}, Db.Rows("SELECT eda FROM T_データ"))
    End Sub

    <Fact>
    Public Sub PersonWithBlanksAndElevenBranches()
        ' The settings have insurance 2 and no hospitalization, and the person has no birth date
        ' or insurance and only branch 1.
        Db.Fresh(Db.Settings.Replace("insurance = 1, hospitalization = 2", "insurance = 2, hospitalization = NULL") &
                 "INSERT INTO T_基本 VALUES ('6', '000012346', '山田花子', NULL, NULL, '06123459', 3, NULL, NULL);" &
                 "INSERT INTO T_データ VALUES ('6', '000012346', '2012-05-01 00:00:00', 1, 1234, 3700, '2012-06-01 00:00:00', 1, '06123459', 2, 3, 11, NULL, NULL);")
        Dim log As New List(Of String)
        Dim robot As New Robot(
            Db.Menu(Function(menu) menu.Cmd_Entry),
            New Action(Of Form)(Sub(form)
                                    Dim entry As Frm_Entry = CType(form, Frm_Entry)
                                    EntryTests.Keys(entry, "12346", "24", "05")
                                    log.Add(entry.Txt_Name.Text & "," & entry.Txt_BD_Y.Text)
                                    entry.Cmd_Link.PerformClick()
                                    ' New branch 2 takes 2:国保 from the settings' insurance 2
                                    ' because the person has none, and shows 1:入院 although the
                                    ' settings' hospitalization is NULL.
                                    log.Add(String.Join(",", entry.Txt_Eda.Text, entry.Txt_Name.Text, entry.Txt_BD_Y.Text, entry.Cbo_Insurance.Text, entry.Cbo_Hospitalization.Text))
                                    ' Cancel is answered Yes, freeing the keys to be entered again
                                    ' after more branches are stored.
                                    entry.Cmd_Can.PerformClick()
                                    ' The recursive query yields e = 2 through 11, ten rows, so
                                    ' together with eda 1 the person has eleven branches.
                                    Db.Exec("WITH RECURSIVE n(e) AS (SELECT 2 UNION ALL SELECT e + 1 FROM n WHERE e < 11) " &
                                            "INSERT INTO T_データ SELECT '6', '000012346', '2012-05-01 00:00:00', e, 100, 300, '2012-06-01 00:00:00', 1, '06123459', 2, 3, 10, NULL, NULL FROM n;")
                                    EntryTests.Keys(entry, "12346", "24", "05")
                                    ' With eleven branches, Cmd_Link first raises the over-10
                                    ' message, answered Ok, and only then is the list shown.
                                    entry.Cmd_Link.PerformClick()
                                    entry.Cmd_End.PerformClick()
                                End Sub),
            New Action(Of Form)(Sub(form) CType(form, Frm_SubEntry).Cmd_tuika.PerformClick()),
            MsgBoxResult.Yes, MsgBoxResult.Ok,
            New Action(Of Form)(Sub(form)
                                    With CType(form, Frm_SubEntry)
                                        ' Row index 9 holds branch 10, and 追加 is hidden.
                                        log.Add(.Txt_edaban(9).Text & "," & .Cmd_tuika.Visible)
                                        .Cmd_modoru.PerformClick()
                                    End With
                                End Sub),
            MsgBoxResult.Yes)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        Assert.Equal({"山田花子,", "2,山田花子,,2:国保,1:入院", "10,False"}, log)
        Assert.Equal("枝番が１０を超えています。", robot.Messages(1))
    End Sub
End Class
