''' <summary>
''' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the handheld's soft keyboard: no keyboard
''' shows, Bounds is a fixed rectangle at the bottom of the 240x268 screen.
''' </summary>
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component
        Private boolEnabled As Boolean
        Public ReadOnly Property Bounds As New Rectangle(0, 188, 240, 80)
        Public Event EnabledChanged As EventHandler

        Property Enabled() As Boolean
            Get
                Return boolEnabled
            End Get
            Set(ByVal Value As Boolean)
                If Value = boolEnabled Then Return
                boolEnabled = Value
                RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace
