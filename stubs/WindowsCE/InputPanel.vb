' Stand-in for the handheld's Microsoft.WindowsCE.Forms library: the soft input panel, which a
' desktop does not have. Enabled only records whether the panel is asked to show.
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Public Property Enabled() As Boolean
    End Class

End Namespace
