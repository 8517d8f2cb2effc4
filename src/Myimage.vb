' Keeps a Boolean flag whose setter also sets the control's background: transparent when the flag
' is True, white when False.
Option Strict On

Public Class Myimage
    Dim Myback As Boolean

    Property Mybackcolor() As Boolean
        Get
            Return Myback
        End Get
        Set(ByVal Value As Boolean)
            Myback = Value

            If Mybackcolor Then
                Me.BackColor = Color.Transparent
            Else
                Me.BackColor = Color.White
            End If

        End Set
    End Property

 
End Class
