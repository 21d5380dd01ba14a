' Stand-in for the Pocket PC's soft keyboard (Microsoft.WindowsCE.Forms.InputPanel), a device part
' that can't be had here. It only keeps the Enabled flag that the program sets; no keyboard is shown.
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel

        Private blnEnabled As Boolean = False

        Public Property Enabled() As Boolean
            Get
                Return blnEnabled
            End Get
            Set(ByVal Value As Boolean)
                blnEnabled = Value
            End Set
        End Property

    End Class

End Namespace
