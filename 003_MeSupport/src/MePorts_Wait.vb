''' <summary>
''' Wait form that the SplashScreenManager of Me_UIEnumeratePorts and Me_UIVerifyDriver shows during
''' a scan, with the caption and the description that the dialog sets.
''' </summary>
Public Class MePorts_Wait
    Inherits DevExpress.XtraWaitForm.WaitForm
End Class
