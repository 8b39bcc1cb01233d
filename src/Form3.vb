''' <summary>
''' The increments window: what small stat increases are worth, from the stats last calculated in Form1.
''' </summary>
Public Class Form3
    Inherits Form

    Friend Inc_wp_APS, Inc_AS, Inc_ATT, Inc_CR, Inc_CD, Inc_DPH As New TextBox
    Friend EH_APS, EH_ATT, EH_CR, EH_CD, EH_DPH As New TextBox
    Friend Calc As New Button With {.Text = "Calculate"}

    Public Sub New()
        Text = "Increments"
        ClientSize = New Size(270, 220)
        Form1.Grid(Me, {"", "Increase", "DPS gained"}, {
            {"Weapon APS", Inc_wp_APS, Nothing}, {"Attack speed %", Inc_AS, EH_APS}, {"Attribute", Inc_ATT, EH_ATT},
            {"Crit chance %", Inc_CR, EH_CR}, {"Crit damage %", Inc_CD, EH_CD}, {"Damage per hit", Inc_DPH, EH_DPH}}, 8)
        Calc.SetBounds(120, 186, 100, 26)
        AddHandler Calc.Click, Sub() Inc_Cal()
        Controls.Add(Calc)
    End Sub
End Class
