Partial Class frmCalcCondition
    Inherits System.Windows.Forms.Form

    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents opt_流用する_0 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_0 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用する_1 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_1 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用する_6 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_6 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用する_5 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_5 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用する_4 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_4 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用する_3 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_3 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用する_2 As System.Windows.Forms.RadioButton
    Public WithEvents opt_流用しない_2 As System.Windows.Forms.RadioButton
End Class
