''' <summary>A check box whose value is NTSCheckValue when ticked and NTSUnCheckValue when not.</summary>
Public Class NTSCheckBox
    Inherits DevExpress.XtraEditors.CheckEdit

    Public Property NTSCheckValue As String = "S"
    Public Property NTSUnCheckValue As String = "N"
    Public Property NTSCaption As String = ""

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strCheckValue As String, Optional ByVal strUnCheckValue As String = "N")
        NTSCaption = strCaption
        NTSCheckValue = strCheckValue
        NTSUnCheckValue = strUnCheckValue
    End Sub
End Class

''' <summary>An option of a group: ticking it clears the other options of its container.</summary>
Public Class NTSRadioButton
    Inherits NTSCheckBox

    Public Sub New()
        Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
    End Sub
End Class
