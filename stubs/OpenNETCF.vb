''' <summary>
''' Stand-in for the parts of the OpenNETCF library that src/ calls; each hands on to the desktop
''' framework.
''' </summary>
Namespace OpenNETCF

    Public Class GuidEx
        Private guidValue As Guid

        Public Shared Function NewGuid() As GuidEx
            Return New GuidEx With {.guidValue = Guid.NewGuid()}
        End Function

        Public Overrides Function ToString() As String
            Return guidValue.ToString()
        End Function
    End Class

End Namespace

Namespace OpenNETCF.Windows.Forms

    Public Class LinkLabelLinkClickedEventArgs
        Inherits System.Windows.Forms.LinkLabelLinkClickedEventArgs

        Sub New(ByVal Link As System.Windows.Forms.LinkLabel.Link)
            MyBase.New(Link)
        End Sub
    End Class

    ''' <summary>
    ''' A link label that carries its target in LinkData.
    ''' </summary>
    Public Class LinkLabel
        Inherits System.Windows.Forms.LinkLabel
        Public Property LinkData As String
        Public Shadows Event LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)

        Protected Overrides Sub OnLinkClicked(ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
            MyBase.OnLinkClicked(e)
            RaiseEvent LinkClicked(Me, New LinkLabelLinkClickedEventArgs(e.Link))
        End Sub
    End Class

    Public Class SystemSounds
        Public Shared ReadOnly Property Exclamation As System.Media.SystemSound = System.Media.SystemSounds.Exclamation
    End Class

End Namespace
