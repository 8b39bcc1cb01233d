''' <summary>
''' Estimates how swapping one item changes a character's damage, reading the current stats from
''' Form1 and writing results back to its text boxes. Ori_Cal backs a base damage per hit
''' (dph_rough) out of the entered DPS by dividing away attack speed, the attack percent, the crit
''' term and the skill percent. New_Cal_1 swaps the old item's values for the new ones, rebuilds DPS
''' from the same product and shows new values and their differences. In skill mode it also calls
''' update_Ori, so the originals are compared with the same skill bonuses applied. Inc_Cal reuses
''' dph_rough for per-stat gains on Form3, so Ori_Cal must run before New_Cal_1 and Inc_Cal, and
''' Item_clc zeroes the item fields and recomputes.
''' </summary>
Module Module1
    ''' <summary>
    ''' Last results of New_Cal_1, kept at module level, so a Case branch below that assigns nothing
    ''' leaves the previous run's APS in place.
    ''' </summary>
    Dim cal_new_dph, cal_new_att, cal_new_aps, cal_new_cr, cal_new_cd, cal_new_dps As Double
    ''' <summary>
    ''' Multipliers start at 1 (no bonus) and additive stats at 0; cal_new_sk_dmg is reset to 1 on
    ''' each skill-mode run of New_Cal_1 before bonuses are added.
    ''' </summary>
    Dim cal_new_sk_dmg As Double = 1
    Dim cal_new_sk_cr As Double = 0
    Dim cal_new_sk_cd As Double = 0
    Dim cal_new_sk_atkspeed As Double = 1
    ''' <summary>
    ''' The o-prefixed values hold the original stats with skills applied; update_Ori overwrites
    ''' them and New_Cal_1 subtracts them in its skill-mode difference boxes, so when update_Ori
    ''' skips its body they keep the previous run's values.
    ''' </summary>
    Dim cal_new_sk_odmg As Double = 1
    Dim cal_new_sk_ocd As Double = 0
    Dim cal_new_sk_ocr As Double = 0
    Dim cal_new_sk_oatkspeed As Double = 1
    ''' <summary>
    ''' dph_rough is the shared base hit: set by Ori_Cal, or zeroed by New_Cal_1 on a blank box, and
    ''' read by New_Cal_1, update_Ori and Inc_Cal; dps_after_eh is set by update_Ori.
    ''' </summary>
    Dim dps_after_eh, dph_final, dph_rough As Double

    ''' <summary>
    ''' Divides the entered DPS by each multiplier that New_Cal_1 later reapplies, so with no item
    ''' change New_Cal_1 rebuilds the original DPS.
    ''' </summary>
    Sub Ori_Cal()
        If Form1.menu_skill_hp.Checked Then '如果是琐碎模式，那么所有技能可以在这里直接注销掉
            ' Zeroing the skill percent keeps it out of dph_rough, so in skill mode the skill
            ' bonus comes only from the checkboxes New_Cal_1 reads.
            Form1.Ori_SK_V = 0
        End If

        If Form1.Ori_APS_V <> 0 Then '求DPH的时候，要除以0，判断APS不等于0，否则0/0=NaN
            Dim oldcrcddmg As Double
            ' Example: ATT 100, CR 50, CD 100, SK 0 give 2 × 1.5 × 1 = 3; with DPS 1000 and APS 2,
            ' dph_rough = 1000 / (2 × 3) ≈ 166.67.
            oldcrcddmg = (1 + Form1.Ori_ATT_V / 100) * (1 + Form1.Ori_CR_V / 100 * Form1.Ori_CD_V / 100) * (1 + Form1.Ori_SK_V / 100)
            dph_rough = (Form1.Ori_DPS_V / (Form1.Ori_APS_V * oldcrcddmg))
            '计算dph_rough

            Form1.Ori_DPH.Text = Format(dph_rough, "#.##")
        Else
            ' With APS 0 the base hit is zeroed, so every DPH and DPS New_Cal_1 derives from it is
            ' 0 too.
            Form1.Ori_DPH.Text = 0
            dph_rough = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds new stats in stages (APS, flat stats, base hit, skill bonuses), then DPS and
    ''' difference boxes. The base hit moves by the change in each item's mean damage: an old range
    ''' 100–200 and a new 120–240 raise dph_rough by 180 − 150 = 30.
    ''' </summary>
    Sub New_Cal_1()
        '地:装备速度、属性、爆伤，能量获取 V
        '天: APS 天 地 巨人 王冠， 切换 乱舞 节能 V

        cal_new_dph = 0 '注意DPH前的负号是事先放到背景里的，其实是正的

        '如果文字框有空白，那么给他个0
        If Form1.Ori_DPH.Text = "" Then
            Form1.Ori_DPH.Text = 0
            dph_rough = 0
        End If

        '第一部分处理APS: 先看情况是招式还是被动,然后对相应的表面和背景部分相应处理
        Select Case Choose(Form1.Tab_Char_Select.SelectedIndex + 1, Form1.Tab_DH_Item.SelectedIndex, Form1.Tab_BB_item.SelectedIndex, Form1.Tab_MK_Item.SelectedIndex, Form1.Tab_WD_Item.SelectedIndex, Form1.Tab_WZ_Item.SelectedIndex)
            Case 0 '如果是招式

                If Form1.old_aps_v <> 0 And Form1.new_aps_v <> 0 Then '同时要求新老APS都不能为0
                    ' Example: original APS 2, old weapon 1.4, new 1.5 give 2 / 1.4 × 1.5 ≈ 2.14;
                    ' if either weapon value is 0 the original APS is kept instead.
                    cal_new_aps = Form1.Ori_APS_V / Form1.old_aps_v * Form1.new_aps_v '如果是武器攻速，那么除掉老的，再把新的乘上去，这样是重新算APS
                Else
                    cal_new_aps = Form1.Ori_APS_V
                End If

            Case 1 '如果是被动
                '如果是被动，只有老的攻速加成的APS不是0的时候，才会处理，否则啥都不会发生

                If Form1.old_aps1_v <> 0 Then '才考虑change，否则啥都不发生
                    ' The attack-speed percent change scales old_aps1_v: 1.4 with old 7 and new 10
                    ' adds 1.4 × 3 / 100 = 0.042 attacks per second.
                    cal_new_aps = Form1.Ori_APS_V + Form1.old_aps1_v * (Form1.new_as_v - Form1.old_as_v) / 100
                Else
                    cal_new_aps = Form1.Ori_APS_V
                End If

        End Select
        '第二部分处理其他比较简单的装备词缀
        cal_new_att = Form1.Ori_ATT_V - Form1.old_att_v + Form1.new_att_v
        cal_new_cr = Form1.Ori_CR_V - Form1.old_cr_v + Form1.new_cr_v
        cal_new_cd = Form1.Ori_CD_V - Form1.old_cd_v + Form1.new_cd_v



        '第三部分处理百分比DMG
        '先处理基础DPH(根据不同百分比offset)
        cal_new_dph = dph_rough - (Form1.old_dmg1_v + Form1.old_dmg2_v) / 2 + (Form1.new_dmg1_v + Form1.new_dmg2_v) / 2

        '然后处理技能dmg-cr-cd
        If Form1.menu_skill_hp.Checked Then '判断menu skill打没打勾,如果打上勾,那么技能就获得更新
            ' Reset each run so bonuses from checkboxes unticked since the last run do not linger.
            cal_new_sk_dmg = 1
            Select Case Form1.Tab_Char_Select.SelectedIndex '判断class是哪个, 这个做是有必要，继承关系理不明，特殊技能的获得有class限制的
                Case 0 'dh
                    If Form1.DH_SK1.Checked Then '猎手的凝神可以无限叠加，但是暂时内置最多3层，装备确定了内置层数，不是技能的问题
                        cal_new_sk_dmg = cal_new_sk_dmg + 0.2
                    End If

                    If Form1.DH_SK2.Checked Then
                        ' Bonuses here follow new_wp_type while update_Ori applies the same ones
                        ' from old_wp_type, so a weapon swap can give a bonus to one side only.
                        Select Case Form1.new_wp_type
                            Case Is = "重弩" '开瞬爆的时候，CD给+50
                                cal_new_cd = cal_new_cd + 50
                            Case Is = "弓" '不会超过2
                                cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                            Case Is = "手弩"
                                cal_new_cr = cal_new_cr + 10
                        End Select
                    End If

                    If Form1.DH_SK3.Checked Then
                        ' Assigned rather than added, so crit chance becomes 100 whatever the item
                        ' and earlier bonuses gave.
                        cal_new_cr = 100  '别的属性都会被清零，这些幻灭之类的，最方便的是在if被激活的时候，直接把屏幕上的值修改0，这样中途变化CD什么的，都不会有影响，只是value box框居然可以写，不能读，难受
                    End If
                Case 1 'bb
                    If Form1.BB_SK1.Checked Then
                        cal_new_cr = cal_new_cr + 10
                    End If

                    If Form1.BB_SK2.Checked Then '不会超过5层
                        cal_new_cr = cal_new_cr + 3
                        cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                    End If

                    If Form1.BB_SK3.Checked Then '不会超过5层
                        cal_new_cr = cal_new_cr + 5
                        cal_new_cd = cal_new_cd + 50  '应该是这么算的，参考洪流，之前的技能也要计在内
                    End If

                    If Form1.BB_SK4.Checked Then '变身技能的婊子们，每次还不见都补
                        ' Listed types with an empty branch, and any type not listed, get no
                        ' bonus.
                        Select Case Form1.new_wp_type
                            Case Is = "单手剑"
                                cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                            Case Is = "双手剑"
                                cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                            Case Is = "匕首"
                                cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                            Case Is = "单手斧"
                                cal_new_cr = cal_new_cr + 10
                            Case Is = "单手锤"
                                cal_new_cr = cal_new_cr + 10
                            Case Is = "双手锤"
                                cal_new_cr = cal_new_cr + 10
                            Case Is = "双手斧"
                                cal_new_cr = cal_new_cr + 10
                            Case Is = "长柄武器"
                            Case Is = "矛" 'dh

                        End Select

                    End If
                ' Cases 2 and 3 add nothing, so these classes keep cal_new_sk_dmg at 1.
                Case 2 'mk

                Case 3 'wd

                Case 4 'wz
                    If Form1.WZ_SK1.Checked Then '术士的无限制叠加状态，这种情况下手动控制，而不是像对待猎手一样，总设置最多三层
                        cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                    End If

                    If Form1.WZ_SK2.Checked Then '1层
                        cal_new_sk_dmg = cal_new_sk_dmg + 0.12
                    End If

                    If Form1.WZ_SK3.Checked Then '最多10层
                        cal_new_sk_dmg = cal_new_sk_dmg + 0.15
                    End If

            End Select

            ' Must run here, before the difference boxes below, which read cal_new_sk_ocd,
            ' cal_new_sk_ocr, cal_new_sk_odmg and dps_after_eh that it sets.
            Call update_Ori() '重新计算Original下面的每一个box(只body，不含APS-DPH-DPS，不然死循环)
        Else
            ' Outside skill mode the entered skill percent becomes the multiplier: 35 gives 1.35.
            cal_new_sk_dmg = Form1.Ori_SK_V / 100 + 1 '由于技能不能算，所以用table原来的值来做实际的计算
        End If

        ' The product Ori_Cal divided out is rebuilt next: with unchanged stats 166.67 × 1.5 × 2 ×
        ' 2 ≈ 1000, the original DPS.
        cal_new_dph = cal_new_dph * cal_new_sk_dmg '乘上技能的DMG

        '第4部分，计算新DPS,先计算raw的值， 最后再加上偏差，把raw换成最终值
        cal_new_dps = cal_new_dph * (1 + cal_new_cd / 100 * cal_new_cr / 100) * cal_new_aps * (1 + cal_new_att / 100)
        '完全将表面的单元格中的值替换背面


        Form1.New_ATT.Text = Format(cal_new_att, "#.##")
        Form1.New_APS.Text = Format(cal_new_aps, "#.##")
        Form1.New_CR.Text = Format(cal_new_cr, "#.##")
        Form1.New_CD.Text = Format(cal_new_cd, "#.##")
        Form1.New_DPH.Text = Format(cal_new_dph, "#.##")
        Form1.New_DPS.Text = Format(cal_new_dps, "#.##")

        '第5部分 APS ATT CR CD VA EH
        If Form1.menu_skill_hp.Checked Then
            '处理每个box中所含数值
            Form1.PN_ATT.Text = Format(cal_new_att - Form1.Ori_ATT_V, "#.##")
            Form1.PN_APS.Text = Format(cal_new_aps - Form1.Ori_APS_V, "#.##")
            ' In skill mode CR, CD, DPH and DPS are compared with the skill-adjusted originals, so
            ' a skill active on both sides cancels out; ATT and APS carry no skill terms and
            ' compare with the raw originals.
            Form1.PN_CD.Text = Format(cal_new_cd - cal_new_sk_ocd, "#.##")
            Form1.PN_CR.Text = Format(cal_new_cr - cal_new_sk_ocr, "#.##")

            If Form1.Ori_DPH.Text <> "" Then '如果java没有clear，那么再calculate，会将dph显示为0，这里避免这一状况
                Form1.PN_DPH.Text = Format(cal_new_dph - dph_rough * cal_new_sk_odmg, "#.##")
            End If
            Form1.PN_DPS.Text = Format(cal_new_dps - dps_after_eh, "#.##")

        Else

            '处理每个box中所含数值
            Form1.PN_ATT.Text = Format(cal_new_att - Form1.Ori_ATT_V, "#.##")
            Form1.PN_APS.Text = Format(cal_new_aps - Form1.Ori_APS_V, "#.##")
            ' Outside skill mode every difference is against the raw original values.
            Form1.PN_CD.Text = Format(cal_new_cd - Form1.Ori_CD_V, "#.##")
            Form1.PN_CR.Text = Format(cal_new_cr - Form1.Ori_CR_V, "#.##")
            If Form1.Ori_DPH.Text <> "" Then '如果java没有clear，那么再calculate，会将dph显示为0，这里避免这一状况
                Form1.PN_DPH.Text = Format(cal_new_dph - dph_rough, "#.##")
            End If
            Form1.PN_DPS.Text = Format(cal_new_dps - Form1.Ori_DPS_V, "#.##")
        End If

    End Sub
    ''' <summary>
    ''' Repeats New_Cal_1's skill bonuses on the original stats, using old_wp_type, and shows them
    ''' in the EH boxes; it does anything only when all five source boxes hold numbers.
    ''' </summary>
    Sub update_Ori() '注意，这里除了Ori下面的box需要update(不含APS-DPH-DPS)之外，其他的一概不会动
        If IsNumeric(Form1.Ori_CD.Text) And IsNumeric(Form1.Ori_CR.Text) And IsNumeric(Form1.Ori_DPH.Text) And IsNumeric(Form1.Ori_ATT.Text) And IsNumeric(Form1.Ori_APS.Text) Then '判断是不是可以calculate
            cal_new_sk_odmg = 1
            ' Box text is converted to Double on assignment; the IsNumeric guard above keeps that
            ' conversion from failing.
            cal_new_sk_ocd = Form1.Ori_CD.Text
            cal_new_sk_ocr = Form1.Ori_CR.Text '在老的角色属性上面加上某技能change的属性

            Select Case Form1.Tab_Char_Select.SelectedIndex '判断class是哪个, 这个做是有必要，继承关系理不明，特殊技能的获得有class限制的
                Case 0 'dh
                    If Form1.DH_SK1.Checked Then '猎手的凝神可以无限叠加，但是暂时内置最多3层，装备确定了内置层数，不是技能的问题
                        cal_new_sk_odmg = cal_new_sk_odmg + 0.2
                    End If

                    If Form1.DH_SK2.Checked Then
                        Select Case Form1.old_wp_type
                            Case Is = "重弩" '开瞬爆的时候，CD给+50
                                ' Set from the box plus 50 instead of added, which at this point
                                ' equals the additive +50 New_Cal_1 applies to the new CD.
                                cal_new_sk_ocd = Form1.Ori_CD.Text + 50
                            Case Is = "弓" '不会超过2
                                cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                            Case Is = "手弩"
                                cal_new_sk_ocr = Form1.Ori_CR.Text + 10
                        End Select
                    End If

                    If Form1.DH_SK3.Checked Then
                        cal_new_sk_ocr = 100  '别的属性都会被清零，这些幻灭之类的，最方便的是在if被激活的时候，直接把屏幕上的值修改0，这样中途变化CD什么的，都不会有影响，只是value box框居然可以写，不能读，难受
                    End If
                Case 1 'bb
                    If Form1.BB_SK1.Checked Then
                        cal_new_sk_ocr = cal_new_sk_ocr + 10
                    End If

                    If Form1.BB_SK2.Checked Then '不会超过5层
                        cal_new_sk_ocr = cal_new_sk_ocr + 3
                        cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                    End If

                    If Form1.BB_SK3.Checked Then '不会超过5层
                        cal_new_sk_ocr = cal_new_sk_ocr + 5
                        cal_new_sk_ocd = Form1.Ori_CD.Text + 50  '应该是这么算的，参考洪流，之前的技能也要计在内
                    End If

                    If Form1.BB_SK4.Checked Then '变身技能的婊子们，每次还不见都补
                        Select Case Form1.old_wp_type
                            Case Is = "单手剑"
                                cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                            Case Is = "双手剑"
                                cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                            Case Is = "匕首"
                                cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                            Case Is = "单手斧"
                                cal_new_sk_ocr = cal_new_sk_ocr + 10
                            Case Is = "单手锤"
                                cal_new_sk_ocr = cal_new_sk_ocr + 10
                            Case Is = "双手锤"
                                cal_new_sk_ocr = cal_new_sk_ocr + 10
                            Case Is = "双手斧"
                                cal_new_sk_ocr = cal_new_sk_ocr + 10
                            Case Is = "长柄武器"

                        End Select

                    End If
                Case 2 'mk

                Case 3 'wd

                Case 4 'wz
                    If Form1.WZ_SK1.Checked Then '术士的无限制叠加状态，这种情况下手动控制，而不是像对待猎手一样，总设置最多三层
                        cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                    End If

                    If Form1.WZ_SK2.Checked Then '1层
                        cal_new_sk_odmg = cal_new_sk_odmg + 0.12
                    End If

                    If Form1.WZ_SK3.Checked Then '最多10层
                        cal_new_sk_odmg = cal_new_sk_odmg + 0.15
                    End If

            End Select
            Form1.EH_CD.Text = Format(cal_new_sk_ocd, "#.##")
            Form1.EH_CR.Text = Format(cal_new_sk_ocr, "#.##")
            ' Shown as a percent bonus: an odmg of 1.35 shows 35.
            Form1.EH_SK.Text = Format((cal_new_sk_odmg - 1) * 100, "#.##")
            Form1.EH_DPH.Text = Format((dph_rough * cal_new_sk_odmg), "#.##")
            ' This reads the rounded EH_DPH text back, so dps_after_eh is built on a DPH already
            ' cut to two decimals. A DPH of 0 shows as a blank box, which Val reads as 0.
            dps_after_eh = Val(Form1.EH_DPH.Text) * (1 + cal_new_sk_ocd / 100 * cal_new_sk_ocr / 100) * (1 + Form1.Ori_ATT.Text / 100) * Form1.Ori_APS.Text
            Form1.EH_DPS.Text = Format(dps_after_eh, "#.##")
            ' ATT and APS carry no skill terms, so they are copied unchanged.
            Form1.EH_ATT.Text = Form1.Ori_ATT.Text
            Form1.EH_APS.Text = Form1.Ori_APS.Text

        End If
    End Sub

    ''' <summary>
    ''' Estimates the DPS gained from a small rise in each stat as the partial derivative of the DPS
    ''' product times the step; blank step boxes get a default that is also written back, and the
    ''' DPH gain relies on dph_rough from Ori_Cal.
    ''' </summary>
    Sub Inc_Cal()
        If IsNumeric(Form1.Ori_CD_V) And IsNumeric(Form1.Ori_CR_V) And IsNumeric(Form1.Ori_DPH.Text) And IsNumeric(Form1.Ori_ATT_V) And IsNumeric(Form1.Ori_APS_V) And IsNumeric(Form1.Ori_DPS_V) Then
            Dim inc_as, inc_att, inc_cd, inc_cr, inc_dph As Double
            Dim incwp_aps As Double
            ' A blank weapon APS counts as 0, so the APS gain is 0.
            If Form3.Inc_wp_APS.Text = "" Then
                incwp_aps = 0
            Else
                incwp_aps = Form3.Inc_wp_APS.Text
            End If
            If Form3.Inc_AS.Text = "" Then
                inc_as = 1
                Form3.Inc_AS.Text = 1
            Else
                inc_as = Form3.Inc_AS.Text
            End If
            ' DPS per attack times the added attacks per second, taken as inc_as percent of weapon
            ' APS: DPS 1000, APS 2, weapon 1.4, inc_as 1 give 500 × 0.014 = 7.
            Form3.EH_APS.Text = Format(Form1.Ori_DPS_V / Form1.Ori_APS_V * incwp_aps / 100 * inc_as, "#.##")

            If Form3.Inc_ATT.Text = "" Then
                inc_att = 10
                Form3.Inc_ATT.Text = 10
            Else
                inc_att = Form3.Inc_ATT.Text
            End If
            ' Example: ATT 100, DPS 1000, inc_att 10 give 1000 / 2 / 100 × 10 = 50.
            Form3.EH_ATT.Text = Format(Form1.Ori_DPS_V / (1 + Form1.Ori_ATT_V / 100) / 100 * inc_att, "#.##")

            If Form3.Inc_CR.Text = "" Then
                inc_cr = 1
                Form3.Inc_CR.Text = 1
            Else
                inc_cr = Form3.Inc_CR.Text
            End If
            ' Example: CR 50, CD 100, DPS 1000, inc_cr 1 give 1000 / 1.5 × 0.01 ≈ 6.67; the CD
            ' line swaps CR and CD, so inc_cd 10 gives 1000 / 1.5 × 0.005 × 10 ≈ 33.33.
            Form3.EH_CR.Text = Format(Form1.Ori_DPS_V / (1 + Form1.Ori_CD_V * Form1.Ori_CR_V / 10000) * Form1.Ori_CD_V / 10000 * inc_cr, "#.##")

            If Form3.Inc_CD.Text = "" Then
                inc_cd = 10
                Form3.Inc_CD.Text = 10
            Else
                inc_cd = Form3.Inc_CD.Text
            End If
            Form3.EH_CD.Text = Format(Form1.Ori_DPS_V / (1 + Form1.Ori_CD_V * Form1.Ori_CR_V / 10000) * Form1.Ori_CR_V / 10000 * inc_cd, "#.##")

            If Form3.Inc_DPH.Text = "" Then
                inc_dph = 5
                Form3.Inc_DPH.Text = 5
            Else
                inc_dph = Form3.Inc_DPH.Text
            End If
            ' DPS scales linearly with the base hit, so each added point is worth DPS / dph_rough:
            ' 1000 / 166.67 × 5 ≈ 30.
            Form3.EH_DPH.Text = Format(Form1.Ori_DPS_V / dph_rough * inc_dph, "#.##")
        End If

    End Sub

    '先将所有全局变量去掉，赋值为0，重新计算

    Sub Item_clc() '遇到装备选择，重新计算一次装备的影响

        '赋值old和new的所有值为0
        Form1.old_aps_v = 0
        Form1.old_att_v = 0
        Form1.old_cd_v = 0
        Form1.old_cr_v = 0
        Form1.old_dmg1_v = 0
        Form1.old_dmg2_v = 0
        Form1.new_aps_v = 0
        Form1.new_att_v = 0
        Form1.new_cd_v = 0
        Form1.new_cr_v = 0
        Form1.new_dmg1_v = 0
        Form1.new_dmg2_v = 0

        Form1.old_as_v = 0
        Form1.old_aps1_v = 0
        Form1.old1_att_v = 0
        Form1.old1_cd_v = 0
        Form1.old1_cr_v = 0
        Form1.old1_dmg1_v = 0
        Form1.old1_dmg2_v = 0
        Form1.new_as_v = 0
        Form1.new1_att_v = 0
        Form1.new1_cd_v = 0
        Form1.new1_cr_v = 0
        Form1.new1_dmg1_v = 0
        Form1.new1_dmg2_v = 0


        ' With every item field zero, both APS branches fall back to the original APS, and ATT,
        ' CR, CD and the base hit stay at their originals, so the new boxes show the current
        ' character and, outside skill mode, the differences are 0.
        New_Cal_1()
    End Sub
End Module
