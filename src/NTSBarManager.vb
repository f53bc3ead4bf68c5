''' <summary>The toolbar controls of the forms, over the bar manager of the control suite.</summary>
Public Class NTSBarManager
    Inherits DevExpress.XtraBars.BarManager
End Class

Public Class NTSBar
    Inherits DevExpress.XtraBars.Bar

    ''' <summary>Gives each button of the bar its caption and shortcut as tooltip.</summary>
    Public Sub NTSSetToolTip()
        For Each li As DevExpress.XtraBars.LinkPersistInfo In LinksPersistInfo
            li.Item.Hint = li.Item.Caption & If(li.Item.ItemShortcut Is Nothing, "", " (" & li.Item.ItemShortcut.ToString & ")")
        Next
    End Sub
End Class

Public Class NTSBarButtonItem
    Inherits DevExpress.XtraBars.BarButtonItem

    Private strGlyphPath As String = ""

    ''' <summary>The image file of the button: loaded when it exists.</summary>
    Public Property GlyphPath As String
        Get
            Return strGlyphPath
        End Get
        Set(ByVal value As String)
            strGlyphPath = value
            If System.IO.File.Exists(value) Then Glyph = Image.FromFile(value)
        End Set
    End Property
End Class

Public Class NTSBarSubItem
    Inherits DevExpress.XtraBars.BarSubItem

    Private strGlyphPath As String = ""

    Public Property GlyphPath As String
        Get
            Return strGlyphPath
        End Get
        Set(ByVal value As String)
            strGlyphPath = value
            If System.IO.File.Exists(value) Then Glyph = Image.FromFile(value)
        End Set
    End Property
End Class

''' <summary>A menu entry, ticked on each click when NTSIsCheckBox.</summary>
Public Class NTSBarMenuItem
    Inherits DevExpress.XtraBars.BarCheckItem

    Public Property NTSIsCheckBox As Boolean = False

    Protected Overrides Sub OnItemClick()
        If NTSIsCheckBox Then
            MyBase.OnItemClick()
        Else
            RaiseItemClick()
        End If
    End Sub
End Class
