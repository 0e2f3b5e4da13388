''' <summary>
''' Displays an integer as up to ten decimal digits across ten labels, with lbl9 holding the ones
''' digit and lbl0 the highest; setting Value stores the number and refreshes every label, blanking
''' positions above its leading digit.
''' </summary>
Public Class Counter
    ''' <summary>
    ''' Writing this field directly skips the label refresh that the Value setter performs.
    ''' </summary>
    Protected mintValue As Integer
    Public Property Value() As Integer
        Get
            Return mintValue
        End Get
        Set(ByVal value As Integer)
            mintValue = value
            UpdateLabels()
        End Set
    End Property

    Private Sub UpdateLabels()
        ' Values below 1, negatives included, show a lone "0" with every higher label blank.
        If mintValue >= 1 Then
            lbl9.Text = mintValue Mod 10
        Else
            lbl9.Text = "0"
        End If

        If mintValue >= 10 Then
            ' \ binds before Mod, so 305 gives (305 \ 10) Mod 10 = 0, and this inner zero stays
            ' visible.
            lbl8.Text = mintValue \ 10 Mod 10
        Else
            lbl8.Text = String.Empty
        End If

        If mintValue >= 100 Then
            lbl7.Text = mintValue \ 100 Mod 10
        Else
            lbl7.Text = String.Empty
        End If

        If mintValue >= 1000 Then
            lbl6.Text = mintValue \ 1000 Mod 10
        Else
            lbl6.Text = String.Empty
        End If

        If mintValue >= 10000 Then
            lbl5.Text = mintValue \ 10000 Mod 10
        Else
            lbl5.Text = String.Empty
        End If

        If mintValue >= 100000 Then
            lbl4.Text = mintValue \ 100000 Mod 10
        Else
            lbl4.Text = String.Empty
        End If

        If mintValue >= 1000000 Then
            lbl3.Text = mintValue \ 1000000 Mod 10
        Else
            lbl3.Text = String.Empty
        End If

        If mintValue >= 10000000 Then
            lbl2.Text = mintValue \ 10000000 Mod 10
        Else
            lbl2.Text = String.Empty
        End If

        If mintValue >= 100000000 Then
            lbl1.Text = mintValue \ 100000000 Mod 10
        Else
            lbl1.Text = String.Empty
        End If

        If mintValue >= 1000000000 Then
            ' Integer tops out at 2147483647, so this label can only show 1 or 2.
            lbl0.Text = mintValue \ 1000000000 Mod 10
        Else
            lbl0.Text = String.Empty
        End If


    End Sub

End Class
