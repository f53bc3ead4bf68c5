' Stand-in for the DevExpress WinForms editors (XtraEditors), which cannot be had here: each editor
' is a WinForms control holding a plain TextBox, CheckBox, RadioButton or ComboBox.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Glyph
        Ellipsis
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum CheckStyles
        Standard
        Radio
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        Style3D
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
        Public Sub New()
        End Sub
        Public Sub New(ByVal kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class

    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(ByVal button As EditorButton)
            Me.Button = button
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>The settings of an editor; EndInit applies them to the editor that owns them.</summary>
    Public Class RepositoryItem
        Implements ISupportInitialize
        Friend Owner As BaseEdit
        ''' <summary>
        ''' Only BackColor is applied, plus Far text alignment in TextEdit; ForeColor, Font,
        ''' GradientMode and AppearanceDisabled are ignored in this stub, whereas DevExpress applies
        ''' them when the matching Use option is set.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public Property AutoHeight As Boolean = True
        ''' <summary>True between BeginInit and EndInit, while the designer sets the editor up.</summary>
        Public ReadOnly Property IsLoading As Boolean
            Get
                Return _loading
            End Get
        End Property
        Private _loading As Boolean
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _loading = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _loading = False
            If Owner IsNot Nothing Then Owner.ApplyProperties()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property MaxLength As Integer
        Public ReadOnly Property Buttons As New EditorButtonCollection
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Public Property Caption As String = ""
        Public Property CheckStyle As CheckStyles = CheckStyles.Standard
        ''' <summary>
        ''' Ignored in this stub, where CheckEdit.EditValue gives and takes only Booleans, whereas
        ''' in DevExpress the EditValue of a CheckEdit is ValueChecked or ValueUnchecked.
        ''' </summary>
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemTextEdit
        Public Property DropDownRows As Integer = 7
        Public Property TextEditStyle As TextEditStyles = TextEditStyles.Standard
    End Class

    ''' <summary>A grid cell that shows the DisplayMember of the row whose ValueMember is the cell value.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItem
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>Base of the editors: a container whose inner WinForms control does the editing.</summary>
    Public MustInherit Class BaseEdit
        Inherits UserControl

        Public Event EditValueChanged As EventHandler
        Private ReadOnly _props As RepositoryItem

        Protected Sub New(ByVal props As RepositoryItem)
            _props = props
            props.Owner = Me
            Size = New Size(100, 20)
        End Sub

        Protected ReadOnly Property BaseProperties As RepositoryItem
            Get
                Return _props
            End Get
        End Property

        ''' <summary>The control that holds the value; focus is in the editor when it is there.</summary>
        Protected MustOverride ReadOnly Property Inner As Control

        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return ContainsFocus
            End Get
        End Property

        Public MustOverride Property EditValue As Object

        Protected Sub RaiseEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Validates the editor as leaving it would: Validating, then Validated unless cancelled.</summary>
        Public Function DoValidate() As Boolean
            Dim ce As New CancelEventArgs
            OnValidating(ce)
            If ce.Cancel Then Return False
            OnValidated(EventArgs.Empty)
            Return True
        End Function

        Friend Overridable Sub ApplyProperties()
            If _props.Appearance.Options.UseBackColor AndAlso _props.Appearance.BackColor <> Color.Empty Then
                If _props.Appearance.BackColor = Color.Transparent Then
                    BackColor = Color.Transparent
                Else
                    Inner.BackColor = _props.Appearance.BackColor
                End If
            End If
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ApplyProperties()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Inner.Enabled = Enabled
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Inner.Focus()
        End Sub
    End Class

    Public Class TextEdit
        Inherits BaseEdit

        Protected ReadOnly Box As New TextBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Me.New(New RepositoryItemTextEdit)
        End Sub

        Protected Sub New(ByVal props As RepositoryItemTextEdit)
            MyBase.New(props)
            Controls.Add(Box)
            AddHandler Box.TextChanged, Sub(s, e)
                                            OnTextChanged(e)
                                            RaiseEditValueChanged()
                                        End Sub
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return CType(BaseProperties, RepositoryItemTextEdit)
            End Get
        End Property

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return Box
            End Get
        End Property

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return Box.Text
            End Get
            Set(ByVal value As String)
                Box.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Always the text in this stub: setting 5 reads back "5", and Nothing or DBNull reads back
        ''' an empty string, whereas a DevExpress TextEdit keeps the object that was set.
        ''' </summary>
        Public Overrides Property EditValue As Object
            Get
                Return Box.Text
            End Get
            Set(ByVal value As Object)
                Box.Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
            End Set
        End Property

        Friend Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            If Properties.MaxLength > 0 Then Box.MaxLength = Properties.MaxLength
            If Properties.Appearance.Options.UseTextOptions AndAlso Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Far Then
                Box.TextAlign = HorizontalAlignment.Right
            End If
        End Sub
    End Class

    ''' <summary>A text editor with buttons at its right; a click raises ButtonClick.</summary>
    Public Class ButtonEdit
        Inherits TextEdit

        Public Event ButtonClick As EventHandler(Of ButtonPressedEventArgs)
        Private _shown As Boolean

        Public Sub New()
            MyBase.New(New RepositoryItemTextEdit)
        End Sub

        Friend Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            ' Buttons are built only once, at the first apply that finds any, so buttons added
            ' later never appear, unlike DevExpress, which updates its buttons as the collection
            ' changes.
            If _shown OrElse Properties.Buttons.Count = 0 Then Return
            _shown = True
            For Each b As EditorButton In Properties.Buttons
                Dim eb As EditorButton = b
                ' Every button shows "..." whatever its Kind, whereas DevExpress draws a glyph by
                ' Kind, such as a drop-down arrow for Combo.
                Dim btn As New Button With {.Dock = DockStyle.Right, .Width = 18, .Text = "...", .TabStop = False}
                AddHandler btn.Click, Sub() PerformButtonClick(eb)
                Controls.Add(btn)
            Next
        End Sub

        Public Sub PerformButtonClick(ByVal button As EditorButton)
            RaiseEvent ButtonClick(Me, New ButtonPressedEventArgs(button))
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            Box.Multiline = True
            Box.ScrollBars = ScrollBars.Vertical
            Box.ReadOnly = False
        End Sub
    End Class

    ''' <summary>A check box, or a radio button when Properties.CheckStyle is Radio: checking one radio
    ''' unchecks the other radios of the same container.</summary>
    Public Class CheckEdit
        Inherits BaseEdit

        Public Event CheckedChanged As EventHandler
        Private _box As ButtonBase = NewBox(False)
        ''' <summary>Whether the radio option is ticked: Mono's RadioButton toggles itself on a click even
        ''' without AutoCheck, so its own state is not the option's.</summary>
        Private _radioChecked As Boolean

        Public Sub New()
            MyBase.New(New RepositoryItemCheckEdit)
        End Sub

        Private Function NewBox(ByVal radio As Boolean) As ButtonBase
            Dim b As ButtonBase
            If radio Then
                b = New RadioButton With {.AutoCheck = False}
                AddHandler b.Click, Sub()
                                        CType(b, RadioButton).Checked = _radioChecked
                                        Checked = True
                                    End Sub
            Else
                b = New CheckBox
                AddHandler CType(b, CheckBox).CheckedChanged, Sub() OnBoxChanged()
            End If
            b.Dock = DockStyle.Fill
            Controls.Add(b)
            Return b
        End Function

        Public ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return CType(BaseProperties, RepositoryItemCheckEdit)
            End Get
        End Property

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return _box
            End Get
        End Property

        Private ReadOnly Property IsRadio As Boolean
            Get
                Return TypeOf _box Is RadioButton
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                If IsRadio Then Return _radioChecked
                Return CType(_box, CheckBox).Checked
            End Get
            Set(ByVal value As Boolean)
                If value = Checked Then Return
                If IsRadio Then
                    _radioChecked = value
                    CType(_box, RadioButton).Checked = value
                    OnBoxChanged()
                Else
                    CType(_box, CheckBox).Checked = value
                End If
            End Set
        End Property

        Private Sub OnBoxChanged()
            ' Unchecks every other radio CheckEdit of the same parent, whereas DevExpress groups
            ' radio check editors only by their RadioGroupIndex.
            If IsRadio AndAlso Checked AndAlso Parent IsNot Nothing Then
                For Each c As Control In Parent.Controls
                    Dim other As CheckEdit = TryCast(c, CheckEdit)
                    If other IsNot Nothing AndAlso other IsNot Me AndAlso other.IsRadio Then other.Checked = False
                Next
            End If
            RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            RaiseEditValueChanged()
        End Sub

        ''' <summary>The caption beside the box.</summary>
        Public Overrides Property Text As String
            Get
                Return Properties.Caption
            End Get
            Set(ByVal value As String)
                Properties.Caption = value
                _box.Text = value
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(ByVal value As Object)
                Checked = (TypeOf value Is Boolean AndAlso CBool(value))
            End Set
        End Property

        Friend Overrides Sub ApplyProperties()
            If IsRadio <> (Properties.CheckStyle = CheckStyles.Radio) Then
                Dim wasChecked As Boolean = Checked
                Controls.Remove(_box)
                _box = NewBox(Properties.CheckStyle = CheckStyles.Radio)
                Checked = wasChecked
            End If
            _box.Text = Properties.Caption
            MyBase.ApplyProperties()
        End Sub
    End Class

    ''' <summary>A drop-down list; the text is typed only with TextEditStyle Standard.</summary>
    Public Class ComboBoxEdit
        Inherits BaseEdit

        Public Event SelectedIndexChanged As EventHandler
        Protected ReadOnly List As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList}

        Public Sub New()
            MyBase.New(New RepositoryItemComboBox)
            Controls.Add(List)
            AddHandler List.SelectedIndexChanged, Sub(s, e)
                                                      RaiseEvent SelectedIndexChanged(Me, e)
                                                      RaiseEditValueChanged()
                                                  End Sub
        End Sub

        Public ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return CType(BaseProperties, RepositoryItemComboBox)
            End Get
        End Property

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return List
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return List.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                List.SelectedIndex = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return List.Text
            End Get
            Set(ByVal value As String)
                List.Text = value
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return List.SelectedItem
            End Get
            Set(ByVal value As Object)
                List.SelectedItem = value
            End Set
        End Property

        Friend Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            List.MaxDropDownItems = Math.Max(1, Math.Min(100, Properties.DropDownRows))
            List.DropDownStyle = If(Properties.TextEditStyle = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Public ReadOnly Property Appearance As New AppearanceObject
        ''' <summary>
        ''' Only stored: the caption always shows in this stub, whereas in DevExpress False hides
        ''' it.
        ''' </summary>
        Public Property ShowCaption As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Appearance.Options.UseBackColor AndAlso Appearance.BackColor <> Color.Empty Then BackColor = Appearance.BackColor
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel
        Public Shadows Property BorderStyle As BorderStyles = BorderStyles.Default

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Appearance.Options.UseBackColor AndAlso Appearance.BackColor <> Color.Empty Then BackColor = Appearance.BackColor
            ' Every style except NoBorder gives the same single-line border, and LookAndFeel is
            ' ignored, whereas DevExpress draws Simple, Flat and Style3D borders differently.
            MyBase.BorderStyle = If(BorderStyle = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
        End Sub
    End Class

End Namespace
