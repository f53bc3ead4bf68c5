''' <summary>A caption or a description shown beside a field.</summary>
Public Class NTSLabel
    Inherits Label

    Public Property NTSDbField As String = ""
    Public Property Tooltip As String = ""
End Class

''' <summary>
''' Both properties are only stored: the text defaults to empty and the menu to Nothing.
''' </summary>
Public Class NTSButton
    Inherits DevExpress.XtraEditors.SimpleButton

    Public Property ImageText As String = ""
    Public Property NTSContextMenu As ContextMenuStrip
End Class

Public Class NTSGroupBox
    Inherits DevExpress.XtraEditors.GroupControl
End Class

Public Class NTSPanel
    Inherits DevExpress.XtraEditors.PanelControl

    Public Property NTSActiveTrasparency As Boolean = False
End Class

Public Class NTSTabControl
    Inherits DevExpress.XtraTab.XtraTabControl
End Class

Public Class NTSTabPage
    Inherits DevExpress.XtraTab.XtraTabPage

    ''' <summary>
    ''' Enable is a second name for Enabled that passes reads and writes straight through with no
    ''' state of its own, so code using either name sees the same value.
    ''' </summary>
    Public Property Enable As Boolean
        Get
            Return Enabled
        End Get
        Set(ByVal value As Boolean)
            Enabled = value
        End Set
    End Property
End Class
