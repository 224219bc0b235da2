Partial Class LumForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LbCor As System.Windows.Forms.Label
    Friend WithEvents CbCor As System.Windows.Forms.ComboBox
    Friend WithEvents LbGarantia As System.Windows.Forms.Label
    Friend WithEvents CbGarantia As System.Windows.Forms.ComboBox
    Friend WithEvents LbComprCabo As System.Windows.Forms.Label
    Friend WithEvents CbComprCabo As System.Windows.Forms.ComboBox
    Friend WithEvents LbCabo As System.Windows.Forms.Label
    Friend WithEvents CbCabo As System.Windows.Forms.ComboBox
    Friend WithEvents LbTensao As System.Windows.Forms.Label
    Friend WithEvents CbTensao As System.Windows.Forms.ComboBox
    Friend WithEvents LbDimer As System.Windows.Forms.Label
    Friend WithEvents CbDimer As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TbObs As System.Windows.Forms.TextBox
    Friend WithEvents LbCoresp As System.Windows.Forms.Label
    Friend WithEvents TbCoresp As System.Windows.Forms.TextBox

End Class
