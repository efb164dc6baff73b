Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents TmrDialing10 As Timer
    Friend WithEvents TmrCallProgress2 As Timer
    Friend WithEvents TmrCallProgress3 As Timer
    Friend WithEvents TmrCallProgress4 As Timer
    Friend WithEvents TmrCallProgress5 As Timer
    Friend WithEvents TmrCallProgress6 As Timer
    Friend WithEvents TmrCallProgress7 As Timer
    Friend WithEvents TmrCallProgress8 As Timer
    Friend WithEvents TmrCallProgress9 As Timer
    Friend WithEvents TmrCallProgress10 As Timer
    Friend WithEvents TmrCOM2 As Timer
    Friend WithEvents TmrCOM3 As Timer
    Friend WithEvents TmrCOM4 As Timer
    Friend WithEvents TmrCOM5 As Timer
    Friend WithEvents TmrCOM6 As Timer
    Friend WithEvents TmrCOM7 As Timer
    Friend WithEvents TmrCOM8 As Timer
    Friend WithEvents TmrCOM9 As Timer
    Friend WithEvents TmrCOM10 As Timer
    Friend WithEvents TmrStar2 As Timer
    Friend WithEvents TmrStar3 As Timer
    Friend WithEvents TmrStar4 As Timer
    Friend WithEvents TmrStar5 As Timer
    Friend WithEvents TmrStar6 As Timer
    Friend WithEvents TmrStar7 As Timer
    Friend WithEvents TmrStar8 As Timer
    Friend WithEvents TmrStar9 As Timer
    Friend WithEvents TmrStar10 As Timer
    Friend WithEvents TmrID2 As Timer
    Friend WithEvents TmrID3 As Timer
    Friend WithEvents TmrID4 As Timer
    Friend WithEvents TmrID5 As Timer
    Friend WithEvents TmrID6 As Timer
    Friend WithEvents TmrID7 As Timer
    Friend WithEvents TmrID8 As Timer
    Friend WithEvents TmrID9 As Timer
    Friend WithEvents TmrID10 As Timer
    Friend WithEvents TmrCPC2 As Timer
    Friend WithEvents TmrCPC3 As Timer
    Friend WithEvents TmrCPC4 As Timer
    Friend WithEvents TmrCPC5 As Timer
    Friend WithEvents TmrCPC6 As Timer
    Friend WithEvents TmrCPC7 As Timer
    Friend WithEvents TmrCPC8 As Timer
End Class
