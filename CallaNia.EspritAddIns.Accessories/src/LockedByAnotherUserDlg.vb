Partial Public Class LockedByAnotherUserDlg

End Class
