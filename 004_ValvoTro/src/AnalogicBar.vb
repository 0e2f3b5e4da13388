' A user control that draws a value as a horizontal fill bar with a percentage label, coloring the
' fill by how close the value is to a maximum. Only setting Value redraws, using the current
' MaxValue and colors, so those should be set first. Resizing moves the label and widens the
' background but leaves the fill width until Value is set again.
Imports System.Drawing
Imports System.ComponentModel

Public Class AnalogicBar

    Private _value As Double
    Private _maxValue As Double
    Private _colorLow As Color
    Private _colorMedium As Color
    Private _color As Color

    ''' <summary>
    ''' Value of the bar
    ''' </summary>
    <Browsable(False), Description("Value of the bar")> Public Property Value() As Double
        Get
            Return _value
        End Get
        Set(ByVal v As Double)
            _value = v
            ' This is the only setter that refreshes the display.
            UpdateBar()
        End Set
    End Property

    ''' <summary>
    ''' Maximum value for the analogic bar
    ''' </summary>
    <Browsable(True), Category("Data"), Description("Maximum value for the analogic bar")> Public Property MaxValue() As Double
        Get
            Return _maxValue
        End Get
        Set(ByVal v As Double)
            _maxValue = v
        End Set
    End Property

    ''' <summary>
    ''' Color for the bar
    ''' </summary>
    <Browsable(True), Category("Appearance"), Description("Color of the bar")> Public Property BarColor() As Color
        Get
            Return _color
        End Get
        Set(ByVal c As Color)
            _color = c
        End Set
    End Property
    <Browsable(True), Category("Appearance"), Description("Color of the bar when value is under 20%")> Public Property BarColorLow() As Color
        Get
            Return _colorLow
        End Get
        Set(ByVal c As Color)
            _colorLow = c
        End Set
    End Property
    <Browsable(True), Category("Appearance"), Description("Color of the bar when value is between 20% and 40%")> Public Property BarColorMedium() As Color
        Get
            Return _colorMedium
        End Get
        Set(ByVal c As Color)
            _colorMedium = c
        End Set
    End Property

    Private Sub UpdateBar()
        ' The fill is proportional to the background panel: a 200 px background with MaxValue 50
        ' and Value 10 gives 40 px. A zero MaxValue makes the division infinite or NaN, and CInt
        ' then throws.
        pnlLevel.Width = CInt(pnlBack.Width / _maxValue * _value)
        Dim percentual As Double = _value / _maxValue * 100.0
        lblValue.Text = Format(percentual, "0#") + "%"
        ' Bounds are inclusive and the first match wins: exactly 20% uses BarColorLow, exactly 40%
        ' uses BarColorMedium, and anything above 40% uses BarColor.
        Select Case percentual
            Case Is <= 20.0
                pnlLevel.BackColor = _colorLow
            Case Is <= 40.0
                pnlLevel.BackColor = _colorMedium
            Case Else
                pnlLevel.BackColor = _color
        End Select
    End Sub

    Private Sub Control_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        lblValue.Left = Width - lblValue.Width - 4
        ' This leaves 55 px on the right for the percentage label.
        pnlBack.Width = Width - 55
    End Sub

End Class
