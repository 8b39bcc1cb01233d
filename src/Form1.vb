''' <summary>
''' The main window. Module1 reads the values below and writes the result boxes.
''' </summary>
Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Numeric copies of the stat boxes, assigned in Calc_Click through Val, so a blank or
    ''' non-numeric box counts as 0 and text such as "12abc" counts as 12.
    ''' </summary>
    Friend Ori_DPS_V, Ori_APS_V, Ori_ATT_V, Ori_CR_V, Ori_CD_V, Ori_SK_V As Double
    ''' <summary>
    ''' Old and new item values, also filled by Val in Calc_Click; old_aps1_v has no new counterpart
    ''' and is read from the box shown in the "Weapon APS for %" row.
    ''' </summary>
    Friend old_aps_v, new_aps_v, old_as_v, new_as_v, old_aps1_v As Double
    Friend old_att_v, new_att_v, old_cr_v, new_cr_v, old_cd_v, new_cd_v As Double
    Friend old_dmg1_v, new_dmg1_v, old_dmg2_v, new_dmg2_v As Double
    ' Item_clc also resets these; nothing else reads them.
    Friend old1_att_v, old1_cd_v, old1_cr_v, old1_dmg1_v, old1_dmg2_v As Double
    Friend new1_att_v, new1_cd_v, new1_cr_v, new1_dmg1_v, new1_dmg2_v As Double
    ''' <summary>
    ''' Taken from the weapon combo boxes' Text, which stays empty until an entry is chosen.
    ''' </summary>
    Friend old_wp_type, new_wp_type As String

    ''' <summary>
    ''' With As New, every name in the list gets its own TextBox, created with the form; Grid later
    ''' positions and adds them.
    ''' </summary>
    Friend Ori_DPS, Ori_APS, Ori_ATT, Ori_CR, Ori_CD, Ori_SK, Ori_DPH As New TextBox
    Friend EH_DPS, EH_APS, EH_ATT, EH_CR, EH_CD, EH_SK, EH_DPH As New TextBox
    Friend New_DPS, New_APS, New_ATT, New_CR, New_CD, New_DPH As New TextBox
    Friend PN_DPS, PN_APS, PN_ATT, PN_CR, PN_CD, PN_DPH As New TextBox
    Friend old_aps_box, new_aps_box, old_as_box, new_as_box, old_aps1_box, old_att_box, new_att_box, old_cr_box, new_cr_box As New TextBox
    Friend old_cd_box, new_cd_box, old_dmg1_box, new_dmg1_box, old_dmg2_box, new_dmg2_box As New TextBox
    Friend old_wp_box, new_wp_box As New ComboBox
    ''' <summary>
    ''' Tab_Char_Select holds one page per class; each other TabControl is that class's two-page
    ''' item switch, Weapon or Other gear.
    ''' </summary>
    Friend Tab_Char_Select, Tab_DH_Item, Tab_BB_item, Tab_MK_Item, Tab_WD_Item, Tab_WZ_Item As New TabControl
    ''' <summary>
    ''' MK and WD get no skill boxes, so their pages show only the item switch.
    ''' </summary>
    Friend DH_SK1, DH_SK2, DH_SK3, BB_SK1, BB_SK2, BB_SK3, BB_SK4, WZ_SK1, WZ_SK2, WZ_SK3 As New CheckBox
    ''' <summary>
    ''' CheckOnClick flips Checked before the Click handlers run, so each click recalculates with
    ''' the new mode already set.
    ''' </summary>
    Friend menu_skill_hp As New ToolStripMenuItem("Skill mode") With {.CheckOnClick = True}
    Friend menu_inc As New ToolStripMenuItem("Increments...")
    Friend Calc As New Button With {.Text = "Calculate"}

    Public Sub New()
        Text = "DPS Calculator"
        ClientSize = New Size(660, 520)
        Dim menu As New MenuStrip
        menu.Items.AddRange({menu_skill_hp, menu_inc})
        ' Form3 is the default instance, so repeated clicks show the same window while it stays
        ' open.
        AddHandler menu_inc.Click, Sub() Form3.Show()
        AddHandler menu_skill_hp.Click, AddressOf Calc_Click

        ' The stats: one row each, one column each for Ori, EH (skill baseline), New and PN (change).
        Grid(Me, {"", "Original", "Skill base", "New", "Change"}, {
            {"DPS", Ori_DPS, EH_DPS, New_DPS, PN_DPS}, {"APS", Ori_APS, EH_APS, New_APS, PN_APS},
            {"Attribute", Ori_ATT, EH_ATT, New_ATT, PN_ATT}, {"Crit chance %", Ori_CR, EH_CR, New_CR, PN_CR},
            {"Crit damage %", Ori_CD, EH_CD, New_CD, PN_CD}, {"Skill damage %", Ori_SK, EH_SK, Nothing, Nothing},
            {"Damage per hit", Ori_DPH, EH_DPH, New_DPH, PN_DPH}}, 30)

        ' The item values, shared by all classes: old item, new item.
        Grid(Me, {"Item", "Old", "New"}, {
            {"Weapon APS", old_aps_box, new_aps_box}, {"Attack speed %", old_as_box, new_as_box}, {"Weapon APS for %", old_aps1_box, Nothing},
            {"Attribute", old_att_box, new_att_box}, {"Crit chance %", old_cr_box, new_cr_box}, {"Crit damage %", old_cd_box, new_cd_box},
            {"Min damage", old_dmg1_box, new_dmg1_box}, {"Max damage", old_dmg2_box, new_dmg2_box}, {"Weapon type", old_wp_box, new_wp_box}}, 230)
        ' DropDownList lets the user pick only from the list; the same weapon type entries go into
        ' both boxes.
        For Each c In {old_wp_box, new_wp_box}
            c.DropDownStyle = ComboBoxStyle.DropDownList
            c.Items.AddRange({"重弩", "弓", "手弩", "单手剑", "双手剑", "匕首", "单手斧", "单手锤", "双手锤", "双手斧", "长柄武器", "矛"})
        Next

        ' The classes, in the order Module1 selects on, each with its item page choice and skills.
        Tab_Char_Select.SetBounds(330, 230, 320, 240)
        ' Pages are added in the order DH, BB, MK, WD, WZ, which gives them indexes 0 to 4; the
        ' caption arrays must be at least as long as the skill arrays.
        ClassPage("DH", Tab_DH_Item, {DH_SK1, DH_SK2, DH_SK3}, {"+20% damage", "Weapon type bonus", "Crit chance 100%"})
        ClassPage("BB", Tab_BB_item, {BB_SK1, BB_SK2, BB_SK3, BB_SK4}, {"+10% crit chance", "+3% crit, +15% damage", "+5% crit, +50% crit damage", "Weapon type bonus"})
        ClassPage("MK", Tab_MK_Item, {}, {})
        ClassPage("WD", Tab_WD_Item, {}, {})
        ClassPage("WZ", Tab_WZ_Item, {WZ_SK1, WZ_SK2, WZ_SK3}, {"+15% damage", "+12% damage", "+15% damage"})

        Calc.SetBounds(330, 480, 100, 28)
        AddHandler Calc.Click, AddressOf Calc_Click
        Controls.AddRange({Tab_Char_Select, Calc, menu})
    End Sub

    ' Lays out a table: a caption row, then one row each of a label and its boxes (Nothing leaves a gap).
    Friend Shared Sub Grid(owner As Control, heads As String(), rows As Object(,), top As Integer)
        ' Column 0 holds the row captions at x 8; column c starts at 50 + 70 × c, so column 1 is
        ' at 120 and column 4 at 330.
        For c = 0 To heads.Length - 1
            owner.Controls.Add(New Label With {.Text = heads(c), .Left = If(c = 0, 8, 50 + 70 * c), .Top = top, .AutoSize = True})
        Next
        For r = 0 To rows.GetLength(0) - 1
            ' Row labels sit 4 px below their boxes' top to line up with the box text; the first
            ' box row starts 20 px below the caption row.
            owner.Controls.Add(New Label With {.Text = rows(r, 0), .Left = 8, .Top = top + 26 * r + 24, .AutoSize = True})
            For c = 1 To rows.GetLength(1) - 1
                ' Both statements after Then belong to the single-line If, so Nothing cells are
                ' neither positioned nor added; the 64 px boxes leave a 6 px gap in each 70 px
                ' column.
                If rows(r, c) IsNot Nothing Then rows(r, c).SetBounds(50 + 70 * c, top + 26 * r + 20, 64, 22) : owner.Controls.Add(rows(r, c))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds one class tab: the item TabControl is only 24 px tall, so only its two tab headers
    ''' show and it acts as a switch, with the skill boxes stacked 26 px apart below it.
    ''' </summary>
    Private Sub ClassPage(name As String, items As TabControl, skills As CheckBox(), captions As String())
        Dim page As New TabPage(name)
        items.SetBounds(4, 4, 240, 24)
        items.TabPages.Add("Weapon")
        items.TabPages.Add("Other gear")
        AddHandler items.SelectedIndexChanged, AddressOf Item_Changed
        page.Controls.Add(items)
        For i = 0 To skills.Length - 1
            skills(i).Text = captions(i)
            skills(i).SetBounds(8, 52 + 26 * i, 236, 22)
            page.Controls.Add(skills(i))
        Next
        Tab_Char_Select.TabPages.Add(page)
    End Sub

    ' Choosing another item page starts the item afresh: its boxes are cleared and Item_clc zeroes the values.
    Private Sub Item_Changed(sender As Object, e As EventArgs)
        ' Clears the fifteen item text boxes; the weapon type combo boxes keep their choice.
        For Each b In {old_aps_box, new_aps_box, old_as_box, new_as_box, old_aps1_box, old_att_box, new_att_box, old_cr_box, new_cr_box, old_cd_box, new_cd_box, old_dmg1_box, new_dmg1_box, old_dmg2_box, new_dmg2_box}
            b.Text = ""
        Next
        Item_clc()
    End Sub

    ' Reads every box into its value, then runs the calculation.
    Friend Sub Calc_Click(sender As Object, e As EventArgs)
        ' Every field is assigned before either calculation is called, so both calls work from one
        ' snapshot of the boxes.
        Ori_DPS_V = Val(Ori_DPS.Text) : Ori_APS_V = Val(Ori_APS.Text) : Ori_ATT_V = Val(Ori_ATT.Text)
        Ori_CR_V = Val(Ori_CR.Text) : Ori_CD_V = Val(Ori_CD.Text) : Ori_SK_V = Val(Ori_SK.Text)
        old_aps_v = Val(old_aps_box.Text) : new_aps_v = Val(new_aps_box.Text) : old_as_v = Val(old_as_box.Text)
        new_as_v = Val(new_as_box.Text) : old_aps1_v = Val(old_aps1_box.Text)
        old_att_v = Val(old_att_box.Text) : new_att_v = Val(new_att_box.Text) : old_cr_v = Val(old_cr_box.Text)
        new_cr_v = Val(new_cr_box.Text) : old_cd_v = Val(old_cd_box.Text) : new_cd_v = Val(new_cd_box.Text)
        old_dmg1_v = Val(old_dmg1_box.Text) : new_dmg1_v = Val(new_dmg1_box.Text)
        old_dmg2_v = Val(old_dmg2_box.Text) : new_dmg2_v = Val(new_dmg2_box.Text)
        old_wp_type = old_wp_box.Text : new_wp_type = new_wp_box.Text
        Ori_Cal()
        New_Cal_1()
    End Sub
End Class
