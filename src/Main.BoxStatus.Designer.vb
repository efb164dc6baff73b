Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents TmrCPC9 As System.Windows.Forms.Timer
    Friend WithEvents TmrCPC10 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ2 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ3 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ4 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ5 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ6 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ7 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ8 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ9 As System.Windows.Forms.Timer
    Friend WithEvents TmrJ10 As System.Windows.Forms.Timer
    Friend WithEvents CBPB1 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB2 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB3 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB4 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB5 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB6 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB7 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB8 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB9 As System.Windows.Forms.CheckBox
    Friend WithEvents CBPB10 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TmrUpdatePBStat As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov1 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov2 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov3 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov4 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov5 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov6 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov7 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov8 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov9 As System.Windows.Forms.Timer
    Friend WithEvents TmrRecov10 As System.Windows.Forms.Timer
    Friend WithEvents TmrEmail As System.Windows.Forms.Timer
End Class
