Public Class frmSideJudgeLoad
End Class
