''' <summary>A drop-down list bound to a table: DisplayMember shown, ValueMember as SelectedValue.</summary>
Public Class NTSComboBox
    Inherits DevExpress.XtraEditors.ComboBoxEdit

    Public Property NTSDbField As String = ""
    Public Property NTSCaption As String = ""
    ''' <summary>Set by NTSSetRichiesto: the form refuses to save with no value chosen.</summary>
    Public Property NTSRichiesto As Boolean = False

    Public Sub NTSSetParam(ByVal strCaption As String)
        NTSCaption = strCaption
    End Sub

    Public Sub NTSSetRichiesto()
        NTSRichiesto = True
    End Sub

    Public Property DataSource As Object
        Get
            Return List.DataSource
        End Get
        Set(ByVal value As Object)
            List.DataSource = value
        End Set
    End Property

    Public Property DisplayMember As String
        Get
            Return List.DisplayMember
        End Get
        Set(ByVal value As String)
            List.DisplayMember = value
        End Set
    End Property

    Public Property ValueMember As String
        Get
            Return List.ValueMember
        End Get
        Set(ByVal value As String)
            List.ValueMember = value
        End Set
    End Property

    ''' <summary>The code of the chosen row ("" when none); setting a code not in the list chooses none.</summary>
    Public Property SelectedValue As Object
        Get
            If List.SelectedIndex < 0 OrElse List.ValueMember = "" Then Return ""
            Return List.SelectedValue
        End Get
        Set(ByVal value As Object)
            If List.DataSource Is Nothing OrElse List.ValueMember = "" Then Return
            List.SelectedValue = value
            If List.SelectedValue Is Nothing OrElse Not List.SelectedValue.Equals(value) Then List.SelectedIndex = -1
        End Set
    End Property

    ''' <summary>The text shown for the chosen row.</summary>
    Public Property SelectedItem As Object
        Get
            If List.SelectedIndex < 0 Then Return ""
            Return List.GetItemText(List.SelectedItem)
        End Get
        Set(ByVal value As Object)
            List.SelectedIndex = List.FindStringExact(CLN__STD.NTSCStr(value))
        End Set
    End Property
End Class
