' Stand-in for the maker's OzUD number up/down control, which is not to be had here.
' It is built on WinForms' NumericUpDown and holds only the members that OzMsg calls.
Namespace OzUD

    Public Class ValueChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class OzUD
        Inherits NumericUpDown

        Public Enum ENumCulletPosOnEnter
            All
        End Enum

        Public Enum EnumInputType
            Numeric
        End Enum

        Public Enum ENumValueOnEnter
            None
        End Enum

        Public Shadows Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)

        Public Property Preset As Decimal
        Public Property InputType As EnumInputType
        Public Property ValueOnEnter As ENumValueOnEnter
        Public Property CulletPositionOnEnter As ENumCulletPosOnEnter
        Public Property AutoIncrement As Boolean
        Public Property InsertMode As Boolean
        Public Property IntDate As Integer
        Public Property IntTime As Integer
        Public Property PaddingZeroLength As Integer
        Public Property AddButtonColor As Color
        Public Property SubButtonColor As Color
        Public Property SelectionColor As Color

        ''' <summary>Without key input the number changes only through the up and down buttons.</summary>
        Public Property AllowKeyInput As Boolean
            Get
                Return Not Me.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Me.ReadOnly = Not value
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent ValueChanged(Me, New ValueChangedEventArgs)
        End Sub

    End Class

End Namespace
