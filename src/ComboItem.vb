''' <summary>
''' Holds a value string paired with a display text, both set in the constructor and replaceable
''' later through the Value and Text properties; nothing else is stored or computed.
''' </summary>
Public Class ComboItem
    Private myValue As String
    Private myText As String

    Sub New(ByVal Value As String, ByVal Text As String)
        MyBase.New()
        Me.myValue = Value
        Me.myText = Text
    End Sub

    Property Value() As String
        Get
            Return Me.myValue
        End Get
        Set(ByVal Value As String)
            Me.myValue = Value
        End Set
    End Property

    Property Text() As String
        Get
            Return Me.myText
        End Get
        Set(ByVal Text As String)
            Me.myText = Text
        End Set
    End Property
End Class
