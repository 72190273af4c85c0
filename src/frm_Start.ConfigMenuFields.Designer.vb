Partial Class frm_Start
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsmi_EquLayoutDomInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutDomPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutDomTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutCust As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutCustInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutCustPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutCustTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutPony As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutPonyInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutPonyPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_EquLayoutPonyTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DumpDrawuidToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_RaceInt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_RacePony As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceIntInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceIntPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceIntTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceDomInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceDomPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceDomTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceCustInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceCustPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRaceCustTeam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRacePonyInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRacePonyPair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_ConfRacePonyTeam As System.Windows.Forms.ToolStripMenuItem
End Class
