''' <summary>The text field of the forms: a caption for messages, the table or zoom its F5 lookup
''' opens, the value it held before the current edit (OldEditValue), and the NTSZoomGest event that
''' its button raises with TipoEvento "OPEN" (the field's standard lookup when no handler takes it).</summary>
Public Class NTSTextBox
    Inherits DevExpress.XtraEditors.ButtonEdit

    Public Event NTSZoomGest As NTSEventHandler

    Public Property NTSDbField As String = ""
    Public Property NTSFormat As String = ""
    Public Property NTSForzaVisZoom As Boolean = False
    Public Property NTSOldValue As String = ""
    Public Property NTSCaption As String = ""
    Public Property nMaxLen As Integer = 0
    ''' <summary>The table of the standard zoom (DESIGN: 3 ANAGRA, 7 ANAGEN, 69 TABCAGE, 301 TABVALU, ...).</summary>
    Public Property NTSTabe As Integer = 0
    ''' <summary>The named zoom that replaces the table's one.</summary>
    Public Property NTSZoom As String = ""
    Public Property OldEditValue As Object = ""

    ''' <summary>The accounts whose description contains the text typed in an account field.</summary>
    Public ReadOnly NTSAutocompletamento As New ContextMenuStrip

    Public Sub New()
        AddHandler ButtonClick, Sub()
                                    If RaiseZoomGest("OPEN") OrElse Not TypeOf FindForm() Is FRM__CHIL Then Return
                                    Focus()
                                    CType(FindForm(), FRM__CHIL).NTSCallStandardZoom()
                                End Sub
        AddHandler Box.TextChanged, AddressOf Autocompleta
    End Sub

    ''' <summary>In an account field (table 3), a description typed offers the matching accounts that
    ''' the form gives (NTSGetDataAutocompletamento); picking one sets its code.</summary>
    Private Sub Autocompleta(ByVal sender As Object, ByVal e As EventArgs)
        Dim frm As FRM__CHIL = TryCast(FindForm(), FRM__CHIL)
        Dim strText As String = Text.Trim
        If NTSTabe <> 3 OrElse frm Is Nothing OrElse frm.oApp Is Nothing OrElse strText.Length < 2 OrElse IsNumeric(strText) Then Return
        Dim ds As DataSet = Nothing
        If Not frm.NTSGetDataAutocompletamento("ANAGRA", strText, False, ds) OrElse ds Is Nothing Then Return
        NTSAutocompletamento.Items.Clear()
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim strCodice As String = dr(0).ToString
            NTSAutocompletamento.Items.Add(strCodice & " - " & dr(1).ToString, Nothing, Sub()
                                                                                  Text = strCodice
                                                                                  DoValidate()
                                                                              End Sub)
        Next
        If NTSAutocompletamento.Items.Count > 0 Then NTSAutocompletamento.Show(Me, New Point(0, Height))
    End Sub

    Public Sub NTSSetParamZoom(ByVal strZoom As String)
        NTSZoom = strZoom
    End Sub

    ''' <summary>Raises NTSZoomGest; True when a handler took care of the zoom.</summary>
    Public Function RaiseZoomGest(ByVal strTipo As String) As Boolean
        Dim e As New NTSEventArgs(strTipo, "")
        RaiseEvent NTSZoomGest(Me, e)
        Return e.ZoomHandled
    End Function

    Public Property TextStr As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            If Not Properties.IsLoading Then Text = value
        End Set
    End Property

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)
        OldEditValue = Text
    End Sub

    ''' <summary>Checks the typed text; an invalid one is put back to the value before the edit.</summary>
    Protected Overridable Function IsValidText(ByVal strText As String) As Boolean
        Return nMaxLen <= 0 OrElse strText.Length <= nMaxLen
    End Function

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        If Not IsValidText(Text.Trim) Then Text = CLN__STD.NTSCStr(OldEditValue)
        MyBase.OnValidating(e)
    End Sub

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        MyBase.OnValidated(e)
        OldEditValue = Text
    End Sub
End Class

''' <summary>A number field: digits within its bounds, shown with NTSFormat.</summary>
Public Class NTSTextBoxNum
    Inherits NTSTextBox

    Public Property NTSMinValue As Decimal = 0
    Public Property NTSMaxValue As Decimal = 999999999

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strFormat As String, Optional ByVal nMaxLength As Integer = 9, Optional ByVal dMin As Decimal = 0, Optional ByVal dMax As Decimal = 999999999)
        NTSCaption = strCaption
        NTSFormat = strFormat
        nMaxLen = nMaxLength
        NTSMinValue = dMin
        NTSMaxValue = dMax
        Text = TextDec.ToString(strFormat)
    End Sub

    Public Sub NTSSetParamTabe(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nTabe As Integer)
        NTSSetParam(Menu, strCaption, "0")
        NTSTabe = nTabe
    End Sub

    Public Property TextInt As Integer
        Get
            Return CLN__STD.NTSCInt(Text)
        End Get
        Set(ByVal value As Integer)
            TextDec = value
        End Set
    End Property

    Public Property TextDec As Decimal
        Get
            Return CLN__STD.NTSCDec(Text)
        End Get
        Set(ByVal value As Decimal)
            If Properties.IsLoading Then Return
            Text = If(NTSFormat = "", value.ToString, value.ToString(NTSFormat))
        End Set
    End Property

    Protected Overrides Function IsValidText(ByVal strText As String) As Boolean
        Dim d As Decimal
        If strText = "" Then Return True
        If Not Decimal.TryParse(strText, d) Then Return False
        Return d >= NTSMinValue AndAlso d <= NTSMaxValue
    End Function

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        If IsValidText(Text.Trim) Then TextDec = TextDec
        MyBase.OnValidated(e)
    End Sub
End Class

''' <summary>A date field: a typed date is shown in the short date format, an invalid one refused.</summary>
Public Class NTSTextBoxData
    Inherits NTSTextBox

    Public Property NTSEmptyOk As Boolean = True

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal bEmptyOk As Boolean)
        NTSCaption = strCaption
        NTSEmptyOk = bEmptyOk
    End Sub

    Public Property TextData As Date
        Get
            Return CLN__STD.NTSCDate(Text)
        End Get
        Set(ByVal value As Date)
            If Properties.IsLoading Then Return
            Text = If(value <= New Date(1900, 1, 1), "", value.ToShortDateString)
        End Set
    End Property

    Protected Overrides Function IsValidText(ByVal strText As String) As Boolean
        If strText = "" Then Return NTSEmptyOk
        Return IsDate(strText)
    End Function

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        If Text.Trim <> "" AndAlso IsDate(Text.Trim) Then TextData = CDate(Text.Trim)
        MyBase.OnValidated(e)
    End Sub
End Class

Public Class NTSTextBoxStr
    Inherits NTSTextBox

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nMaxLength As Integer, Optional ByVal bEmptyOk As Boolean = True)
        NTSCaption = strCaption
        nMaxLen = nMaxLength
    End Sub
End Class

''' <summary>A text of several lines.</summary>
Public Class NTSMemoBox
    Inherits DevExpress.XtraEditors.MemoEdit

    Public Property NTSCaption As String = ""

    Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nMaxLength As Integer, Optional ByVal bEmptyOk As Boolean = True)
        NTSCaption = strCaption
        If nMaxLength > 0 Then Properties.MaxLength = nMaxLength
    End Sub
End Class
