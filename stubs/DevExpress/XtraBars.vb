' Stand-in for the DevExpress toolbars (XtraBars), which cannot be had here: the bar manager puts each
' bar on its form as a ToolStrip of the bar's links, sub items open their links as a drop-down menu,
' and a click or the item's shortcut key raises ItemClick.

Namespace DevExpress.XtraBars

    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Class BarShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(ByVal key As Keys)
            Me.Key = key
        End Sub
        Public Overrides Function ToString() As String
            Return New KeysConverter().ConvertToString(Key)
        End Function
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public Sub New(ByVal item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public Sub New(ByVal item As BarItem, Optional ByVal beginGroup As Boolean = False)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
    End Class

    Public Class LinksInfo
        Inherits List(Of LinkPersistInfo)
    End Class

    ''' <summary>A command; every toolbar button or menu entry made for it follows its state.</summary>
    Public MustInherit Class BarItem
        Inherits Component

        Public Event ItemClick As ItemClickEventHandler
        Protected ReadOnly Links As New List(Of ToolStripItem)
        Private _caption As String = ""
        Private _glyph As Image
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _hint As String = ""

        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property ItemShortcut As BarShortcut

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                For Each l As ToolStripItem In Links : l.Text = value : Next
            End Set
        End Property

        Public Property Glyph As Image
            Get
                Return _glyph
            End Get
            Set(ByVal value As Image)
                _glyph = value
                For Each l As ToolStripItem In Links : l.Image = value : Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                For Each l As ToolStripItem In Links : l.Enabled = value : Next
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                For Each l As ToolStripItem In Links : l.Visible = value : Next
            End Set
        End Property

        ''' <summary>Raises ItemClick as a click does, when the item is enabled and visible.</summary>
        Public Sub PerformClick()
            If _enabled AndAlso _visible Then OnItemClick()
        End Sub

        Protected Overridable Sub OnItemClick()
            RaiseItemClick()
        End Sub

        Protected Sub RaiseItemClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        ''' <summary>The tooltip of the item's buttons.</summary>
        Public Property Hint As String
            Get
                Return _hint
            End Get
            Set(ByVal value As String)
                _hint = value
                For Each l As ToolStripItem In Links : l.ToolTipText = value : Next
            End Set
        End Property

        Protected Overridable Function NewLink(ByVal inMenu As Boolean) As ToolStripItem
            If inMenu Then Return New ToolStripMenuItem
            Return New ToolStripButton
        End Function

        Friend Function CreateLink(ByVal inMenu As Boolean) As ToolStripItem
            Dim l As ToolStripItem = NewLink(inMenu)
            l.Text = _caption
            l.Image = _glyph
            l.Enabled = _enabled
            l.Visible = _visible
            l.ToolTipText = _hint
            If Not TypeOf Me Is BarSubItem Then AddHandler l.Click, Sub() PerformClick()
            Links.Add(l)
            Return l
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Protected Overrides Function NewLink(ByVal inMenu As Boolean) As ToolStripItem
            Dim l As ToolStripItem = MyBase.NewLink(inMenu)
            If Not inMenu Then l.TextImageRelation = TextImageRelation.ImageAboveText
            Return l
        End Function
    End Class

    Public Class BarCheckItem
        Inherits BarItem

        Public Event CheckedChanged As ItemClickEventHandler
        Private _checked As Boolean

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                If value = _checked Then Return
                _checked = value
                For Each l As ToolStripItem In Links
                    If TypeOf l Is ToolStripMenuItem Then CType(l, ToolStripMenuItem).Checked = value
                    If TypeOf l Is ToolStripButton Then CType(l, ToolStripButton).Checked = value
                Next
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
            End Set
        End Property

        Protected Overrides Sub OnItemClick()
            Checked = Not Checked
            MyBase.OnItemClick()
        End Sub

        Protected Overrides Function NewLink(ByVal inMenu As Boolean) As ToolStripItem
            Dim l As ToolStripItem = MyBase.NewLink(inMenu)
            If TypeOf l Is ToolStripMenuItem Then CType(l, ToolStripMenuItem).Checked = _checked
            Return l
        End Function
    End Class

    Public Class BarSubItem
        Inherits BarItem

        Public ReadOnly Property LinksPersistInfo As New LinksInfo
        ''' <summary>
        ''' Only stored: links always show the caption with the glyph above it, whereas DevExpress
        ''' chooses between caption and glyph by PaintStyle.
        ''' </summary>
        Public Property PaintStyle As BarItemPaintStyle = BarItemPaintStyle.Standard

        Protected Overrides Function NewLink(ByVal inMenu As Boolean) As ToolStripItem
            Dim l As ToolStripDropDownItem
            If inMenu Then
                l = New ToolStripMenuItem
            Else
                l = New ToolStripDropDownButton With {.TextImageRelation = TextImageRelation.ImageAboveText}
            End If
            For Each li As LinkPersistInfo In LinksPersistInfo
                If li.BeginGroup AndAlso l.DropDownItems.Count > 0 Then l.DropDownItems.Add(New ToolStripSeparator)
                l.DropDownItems.Add(li.Item.CreateLink(True))
            Next
            Return l
        End Function
    End Class

    ''' <summary>
    ''' These options are only stored and have no effect in this stub, whereas in DevExpress, for
    ''' example, DisableClose and UseWholeRow change how the bar is shown.
    ''' </summary>
    Public Class OptionsBar
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DrawDragBorder As Boolean = True
        Public Property UseWholeRow As Boolean
    End Class

    Public Class Bar
        Public Property BarName As String = ""
        Public Property Text As String = ""
        ''' <summary>
        ''' DockCol, DockRow and DockStyle are ignored in this stub, which always puts the toolbar
        ''' at the top, whereas DevExpress places each bar by them.
        ''' </summary>
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Public ReadOnly Property LinksPersistInfo As New LinksInfo
        Public ReadOnly Property OptionsBar As New OptionsBar
        Public Property Manager As BarManager

        ''' <summary>The toolbar made of the bar's links.</summary>
        Public Function CreateToolStrip() As ToolStrip
            Dim ts As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = System.Windows.Forms.DockStyle.Fill, .Text = Text}
            For Each li As LinkPersistInfo In LinksPersistInfo
                If li.BeginGroup AndAlso ts.Items.Count > 0 Then ts.Items.Add(New ToolStripSeparator)
                ts.Items.Add(li.Item.CreateLink(False))
            Next
            Return ts
        End Function
    End Class

    Public Class BarDockControl
        Inherits Panel
    End Class

    ''' <summary>Owns the bars and items of a form; at EndInit it docks the first bar at the top of the
    ''' form and listens to the form's keys for the items' shortcuts.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        ''' <summary>
        ''' Only stored; this stub offers no customization, unlike DevExpress.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True
        Public Property MaxItemId As Integer
        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public Property Form As Control

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Only Bars(0) gets a toolbar and every dock control after the first is hidden, whereas
        ''' DevExpress shows every bar of the manager.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Form Is Nothing OrElse Bars.Count = 0 OrElse DockControls.Count = 0 Then Return
            Dim ts As ToolStrip = Bars(0).CreateToolStrip()
            Dim dock As BarDockControl = DockControls(0)
            dock.Controls.Add(ts)
            dock.Dock = DockStyle.Top
            dock.Height = ts.PreferredSize.Height + 2
            For i As Integer = 1 To DockControls.Count - 1
                DockControls(i).Visible = False
            Next
            Dim f As Form = TryCast(Form, Form)
            If f IsNot Nothing Then
                f.KeyPreview = True
                AddHandler f.KeyDown, AddressOf FormKeyDown
            End If
        End Sub

        Private Sub FormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            For Each it As BarItem In Items
                If it.ItemShortcut IsNot Nothing AndAlso it.ItemShortcut.Key = e.KeyData AndAlso it.Enabled AndAlso it.Visible Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    it.PerformClick()
                    Return
                End If
            Next
        End Sub
    End Class

End Namespace
