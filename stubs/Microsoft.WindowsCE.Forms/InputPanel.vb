' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the handheld's soft keyboard. This machine
' types on its own keyboard, so the panel only keeps whether it is shown.
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits ComponentModel.Component

        Public Property Enabled As Boolean
    End Class

End Namespace
