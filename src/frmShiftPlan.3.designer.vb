Partial Class frmShiftPlan
    Inherits System.Windows.Forms.Form

End Class
