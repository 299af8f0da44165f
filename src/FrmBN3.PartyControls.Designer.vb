Partial Class FrmBN3
    Inherits System.Windows.Forms.Form

    Friend WithEvents SolKg As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Sum04 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Sum02 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents SolM2 As System.Windows.Forms.TextBox
    Friend WithEvents RMoney2 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Money2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents T_Code As System.Windows.Forms.TextBox
    Friend WithEvents F_Code As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.ComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents FNameE As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TAddrE As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents OAddrE As System.Windows.Forms.TextBox
    Friend WithEvents O_Code As System.Windows.Forms.TextBox
    Friend WithEvents ONameE As System.Windows.Forms.TextBox
    Friend WithEvents OPhone As System.Windows.Forms.TextBox
    Friend WithEvents OAddrA As System.Windows.Forms.TextBox
    Friend WithEvents ONameA As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Code3 As System.Windows.Forms.RadioButton
    Friend WithEvents Code4 As System.Windows.Forms.RadioButton
    Friend WithEvents CmdMaster As System.Windows.Forms.Button
    Friend WithEvents Sum09 As System.Windows.Forms.TextBox
    Friend WithEvents Sum08 As System.Windows.Forms.TextBox
    Friend WithEvents Sum07 As System.Windows.Forms.TextBox
    Friend WithEvents RMoney As System.Windows.Forms.Label
    Friend WithEvents Goods As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Text04 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents KgAll As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
