''' <summary>
''' Each job run through the forms as the program joins them. Module1 reaches the forms through the
''' default instances of the running thread, so each test starts with fresh ones.
''' </summary>
Public Class FormTests
    ''' <summary>
    ''' Subclassing My.MyApplication gives access to the protected OnCreateMainForm, which sets
    ''' MainForm to the project's startup form.
    ''' </summary>
    Private Class Start
        Inherits My.MyApplication
        Function Opened() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    ' A fresh main window with the stats DPS, APS, ATT, CR, CD and SK typed in.
    Private Shared Function Main(dps As String, aps As String, att As String, cr As String, cd As String, sk As String) As Form1
        ' Assigning Nothing to a My.Forms default instance disposes it, and the next read creates
        ' a new one, so each test starts with empty boxes and default fields.
        My.MyProject.Forms.Form1 = Nothing
        My.MyProject.Forms.Form3 = Nothing
        Dim f = My.MyProject.Forms.Form1
        f.Ori_DPS.Text = dps : f.Ori_APS.Text = aps : f.Ori_ATT.Text = att
        f.Ori_CR.Text = cr : f.Ori_CD.Text = cd : f.Ori_SK.Text = sk
        Return f
    End Function

    ''' <summary>
    ''' Calls the handler directly, so no window needs to be shown for a calculation.
    ''' </summary>
    Private Shared Function Calculated(f As Form1) As Form1
        f.Calc_Click(Nothing, Nothing)
        Return f
    End Function

    <Fact> Sub StartOpensForm1()
        Assert.Same(My.MyProject.Forms.Form1, New Start().Opened())
    End Sub

    <Fact> Sub BaseDamagePerHit()
        Assert.Equal("1666.67", Calculated(Main("10000", "2", "100", "50", "100", "0")).Ori_DPH.Text)
        ' An APS of 0 is expected to give "0" rather than an error.
        Assert.Equal("0", Calculated(Main("10000", "0", "100", "50", "100", "0")).Ori_DPH.Text)
    End Sub

    <Fact> Sub WeaponSwap()
        Dim f = Main("10000", "1.5", "100", "50", "100", "0")
        f.old_aps_box.Text = "1.2" : f.new_aps_box.Text = "1.4"
        Calculated(f)
        ' 1.75 is 1.5 × 1.4 / 1.2, 11666.67 is 10000 × 1.75 / 1.5, and the change is 11666.67 −
        ' 10000.
        Assert.Equal("1.75", f.New_APS.Text)
        Assert.Equal("11666.67", f.New_DPS.Text)
        Assert.Equal("1666.67", f.PN_DPS.Text)
        f.old_att_box.Text = "10" : f.new_att_box.Text = "30" : f.old_cr_box.Text = "5" : f.new_cr_box.Text = "10"
        f.old_cd_box.Text = "20" : f.new_cd_box.Text = "50" : f.old_dmg1_box.Text = "100" : f.new_dmg1_box.Text = "200"
        f.old_dmg2_box.Text = "200" : f.new_dmg2_box.Text = "400"
        Calculated(f)
        ' Each new stat is the original plus new item minus old item, for example attribute 100 +
        ' 30 − 10 = 120; the change row holds those differences.
        Assert.Equal({"120", "55", "130", "2372.22", "15663.19"}, {f.New_ATT.Text, f.New_CR.Text, f.New_CD.Text, f.New_DPH.Text, f.New_DPS.Text})
        Assert.Equal({"20", "5", "30", "150", "5663.19"}, {f.PN_ATT.Text, f.PN_CR.Text, f.PN_CD.Text, f.PN_DPH.Text, f.PN_DPS.Text})
    End Sub

    <Fact> Sub WeaponSpeedZeroKeepsOriginalAPS()
        Dim f = Main("10000", "1.5", "100", "50", "100", "0")
        f.old_aps_box.Text = "1.2"
        ' With no new weapon APS, New APS stays at the original 1.5 instead of being scaled to 0.
        Assert.Equal("1.5", Calculated(f).New_APS.Text)
    End Sub

    <Fact> Sub OtherGearAttackSpeed()
        Dim f = Main("10000", "1.5", "100", "50", "100", "0")
        ' Index 1 of DH's item switch is Other gear; 1.61 matches 1.5 + 1.2 × 9% = 1.608 rounded.
        f.Tab_DH_Item.SelectedIndex = 1
        f.old_aps1_box.Text = "1.2" : f.new_as_box.Text = "9"
        Assert.Equal("1.61", Calculated(f).New_APS.Text)
        ' Another class's item page left on other gear does not count for the class chosen now.
        f.Tab_Char_Select.SelectedIndex = 1
        ' Index 1 of Tab_Char_Select is BB, whose item switch is still on Weapon, so the weapon
        ' ratio applies again.
        f.old_aps_box.Text = "1.2" : f.new_aps_box.Text = "1.4"
        Assert.Equal("1.75", Calculated(f).New_APS.Text)
    End Sub

    <Fact> Sub ItemPageChangeResetsItem()
        Dim f = Main("10000", "1.5", "100", "50", "100", "0")
        f.old_aps_box.Text = "1.2" : f.new_aps_box.Text = "1.4" : f.new_att_box.Text = "30"
        Assert.Equal("1.75", Calculated(f).New_APS.Text)
        ' Showing creates the tab control's handle; without one, setting SelectedIndex stores the
        ' index without raising SelectedIndexChanged, and Item_Changed would not run.
        f.Show()
        f.Tab_DH_Item.SelectedIndex = 1
        Assert.Equal({0.0, 0.0, 0.0}, {f.old_aps_v, f.new_aps_v, f.new_att_v})
        ' After the reset, the new column shows the original stats and the change box is blank.
        Assert.Equal({"1.5", "100", "10000", ""}, {f.New_APS.Text, f.New_ATT.Text, f.New_DPS.Text, f.PN_DPS.Text})
        Assert.Equal("", f.new_att_box.Text)
    End Sub

    <Fact> Sub SkillModeOnAndOff()
        Dim f = Main("10000", "2", "100", "50", "100", "0")
        f.DH_SK1.Checked = True
        f.menu_skill_hp.PerformClick()
        ' 2000 is 1666.67 × 1.2 for the ticked +20% damage skill, and 12000 is 10000 × 1.2.
        Assert.Equal({"20", "2000", "12000"}, {f.EH_SK.Text, f.EH_DPH.Text, f.EH_DPS.Text})
        Assert.Equal({"2000", "12000", ""}, {f.New_DPH.Text, f.New_DPS.Text, f.PN_DPS.Text})
        ' The second click turns skill mode off, so the new column falls back to the base damage
        ' per hit.
        f.menu_skill_hp.PerformClick()
        Assert.Equal({"1666.67", "10000"}, {f.New_DPH.Text, f.New_DPS.Text})
        ' In skill mode a base DPH of 0 shows blank boxes instead of failing.
        f.Ori_APS.Text = "0"
        f.menu_skill_hp.PerformClick()
        Assert.Equal({"", ""}, {f.EH_DPH.Text, f.EH_DPS.Text})
    End Sub

    ' Skill mode with one class page and its ticked skills.
    Private Shared Function Skills(page As Integer, ParamArray ticked As CheckBox()) As Form1
        ' Uses the current default Form1, so callers must call Main first, as the tests do in
        ' their arguments.
        Dim f = My.MyProject.Forms.Form1
        f.Tab_Char_Select.SelectedIndex = page
        For Each c In ticked
            c.Checked = True
        Next
        f.menu_skill_hp.PerformClick()
        Return f
    End Function

    <Fact> Sub DHWeaponTypeSkillFollowsOldAndNewWeapon()
        Dim f = Main("10000", "2", "100", "50", "100", "0")
        f.old_wp_box.Text = "弓" : f.new_wp_box.Text = "重弩"
        Skills(0, f.DH_SK2)
        ' The 15% skill value follows the old weapon: 1916.67 is 1666.67 × 1.15. The new weapon's
        ' type shows as +50 crit damage.
        Assert.Equal({"15", "100", "1916.67"}, {f.EH_SK.Text, f.EH_CD.Text, f.EH_DPH.Text})
        Assert.Equal({"150", "50", "1666.67"}, {f.New_CD.Text, f.PN_CD.Text, f.New_DPH.Text})
    End Sub

    <Fact> Sub DHCritSkillSetsCritChance100()
        Dim f = Main("10000", "2", "100", "50", "100", "0")
        f.old_wp_box.Text = "手弩" : f.new_wp_box.Text = "手弩"
        Skills(0, f.DH_SK2, f.DH_SK3)
        ' Crit chance is the same 100 on both sides, so the change box stays blank.
        Assert.Equal({"100", "100", ""}, {f.EH_CR.Text, f.New_CR.Text, f.PN_CR.Text})
    End Sub

    <Fact> Sub BBSkill()
        Dim f = Skills(1, Main("10000", "2", "100", "50", "100", "0").BB_SK2)
        Assert.Equal({"53", "15", "53", "1916.67"}, {f.EH_CR.Text, f.EH_SK.Text, f.New_CR.Text, f.New_DPH.Text})
    End Sub

    <Fact> Sub WZSkill()
        Dim f = Skills(4, Main("10000", "2", "100", "50", "100", "0").WZ_SK2)
        ' 1866.67 is 1666.67 × 1.12 for the +12% damage skill.
        Assert.Equal({"12", "1866.67"}, {f.EH_SK.Text, f.New_DPH.Text})
    End Sub

    ' Form3 opened from Form1's menu after the stats were calculated, with the increases typed in.
    Private Shared Function Increments(ParamArray inputs As String()) As Form3
        ' The stats are calculated before Form3 opens, so its results start from them.
        Dim f = Calculated(Main("10000", "2", "100", "50", "100", "0"))
        f.menu_inc.PerformClick()
        Dim g = My.MyProject.Forms.Form3
        g.Inc_wp_APS.Text = inputs(0) : g.Inc_AS.Text = inputs(1) : g.Inc_ATT.Text = inputs(2)
        g.Inc_CR.Text = inputs(3) : g.Inc_CD.Text = inputs(4) : g.Inc_DPH.Text = inputs(5)
        g.Calc.PerformClick()
        Return g
    End Function

    <Fact> Sub StatIncrements()
        Dim g = Increments("1.2", "2", "20", "2", "20", "10")
        ' Every increase here is twice the default used in the next test, and every expected
        ' result is exactly twice that test's result.
        Assert.Equal({"120", "1000", "133.33", "666.67", "60"}, {g.EH_APS.Text, g.EH_ATT.Text, g.EH_CR.Text, g.EH_CD.Text, g.EH_DPH.Text})
    End Sub

    <Fact> Sub BlankIncrementsTakeDefaults()
        Dim g = Increments("1.2", "", "", "", "", "")
        Assert.Equal({"60", "500", "66.67", "333.33", "30"}, {g.EH_APS.Text, g.EH_ATT.Text, g.EH_CR.Text, g.EH_CD.Text, g.EH_DPH.Text})
        ' Blank increase boxes are filled with their defaults, while the typed weapon APS stays as
        ' entered.
        Assert.Equal({"1", "10", "1", "10", "5"}, {g.Inc_AS.Text, g.Inc_ATT.Text, g.Inc_CR.Text, g.Inc_CD.Text, g.Inc_DPH.Text})
    End Sub
End Class
