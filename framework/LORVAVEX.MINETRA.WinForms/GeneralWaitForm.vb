''' <summary>The wait window that SplashScreenManager shows during long tasks: the same window as
''' CoreFoundation's eBook.GeneralWaitForm, under the name the screens give it here.</summary>
Public Class GeneralWaitForm
    Inherits LORVAVEX.MINETRA.CoreFoundation.eBook.GeneralWaitForm
End Class

''' <summary>The wait window some screens name WaitForm1; it behaves as GeneralWaitForm.</summary>
Public Class WaitForm1
    Inherits GeneralWaitForm
End Class
