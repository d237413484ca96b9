' Stand-in for the handheld's soft keyboard panel (Microsoft.WindowsCE.Forms.InputPanel), which
' a desktop does not have. It only keeps the Enabled state that Form17 sets; no keyboard is shown.
Namespace Global.Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Public Property Enabled As Boolean
    End Class
End Namespace
