''' <summary>
''' A TextBox that can refuse keys: IsNumber takes digits and "," (lists of numbers), IsNumeric
''' digits and one decimal point, IsString anything. Control keys always pass.
''' </summary>
Public Class myTextBox
    Inherits TextBox

    Public Enum enum_InputType
        IsString
        IsNumber
        IsNumeric
    End Enum

    Private m_InputType As enum_InputType = enum_InputType.IsString

    Public Property InputType() As enum_InputType
        Get
            Return m_InputType
        End Get
        Set(ByVal Value As enum_InputType)
            m_InputType = Value
        End Set
    End Property

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If Not Char.IsControl(e.KeyChar) And Not Char.IsDigit(e.KeyChar) Then
            Select Case m_InputType
                Case enum_InputType.IsNumber
                    e.Handled = (e.KeyChar <> ","c)
                Case enum_InputType.IsNumeric
                    e.Handled = (e.KeyChar <> "."c Or InStr(Me.Text.Remove(Me.SelectionStart, Me.SelectionLength), ".") > 0)
            End Select
        End If
        If Not e.Handled Then MyBase.OnKeyPress(e)
    End Sub
End Class
