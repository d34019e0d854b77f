' Stands in for the ribbon control library ZENLELIXRibbon (written CSIRibbon in 005_DorveVo): the tab, panel,
' item and collection classes the project builds its ribbon from. Only the members the project calls.
Imports System.ComponentModel

''' <summary>Base of every ribbon element: texts, images, states and its owners.</summary>
Public Class RibbonItem
    ''' <summary>
    ''' Unlike the library, where RibbonItem is an abstract Component, this stub's base item class
    ''' is concrete and is not a Component.
    ''' </summary>
    Public Property Name As String
    Public Property Text As String
    Public Property Tag As Object
    Public Property Checked As Boolean
    Public Property Image As Image
    Public Property SmallImage As Image
    Public Property ToolTip As String
    Public Property ToolTipTitle As String
    Public Property ToolTipImage As Image
    Public Property AltKey As String
    Public Property ShortCutKey As String
    Public Property HelpContextID As Integer
    Public Property Description As String
    Public Property MinSizeMode As RibbonElementSizeMode = RibbonElementSizeMode.None
    Public Property MaxSizeMode As RibbonElementSizeMode = RibbonElementSizeMode.None
    ''' <summary>Where the item was last painted, in ribbon coordinates.</summary>
    Public Property Bounds As Rectangle
    Public Property OwnerItem As RibbonItem
    Friend m_OwnerPanel As RibbonPanel
    Friend m_Owner As Ribbon
    Private m_Enabled As Boolean = True
    Private m_Visible As Boolean = True

    Public Property Enabled As Boolean
        Get
            Return m_Enabled
        End Get
        Set(value As Boolean)
            m_Enabled = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return m_Visible
        End Get
        Set(value As Boolean)
            m_Visible = value
            If Owner IsNot Nothing Then Owner.RequestRepaint()
        End Set
    End Property

    ''' <summary>The panel holding the item, climbing through the items that hold it.</summary>
    Public ReadOnly Property OwnerPanel As RibbonPanel
        Get
            If m_OwnerPanel IsNot Nothing Then Return m_OwnerPanel
            If OwnerItem IsNot Nothing Then Return OwnerItem.OwnerPanel
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OwnerTab As RibbonTab
        Get
            Dim p = OwnerPanel
            If p IsNot Nothing Then Return p.OwnerTab
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Owner As Ribbon
        Get
            If m_Owner IsNot Nothing Then Return m_Owner
            If OwnerItem IsNot Nothing Then Return OwnerItem.Owner
            Dim p = OwnerPanel
            If p IsNot Nothing AndAlso p.OwnerTab IsNot Nothing Then Return p.OwnerTab.Owner
            Return Nothing
        End Get
    End Property

    ''' <summary>The items this one opens (drop-down entries, group members, list buttons).</summary>
    Friend Overridable ReadOnly Property Children As IEnumerable(Of RibbonItem)
        Get
            Return New RibbonItem() {}
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return GetType(RibbonItem).Name & ": " & Name
    End Function
End Class

''' <summary>A button; with Style DropDown/SplitDropDown it opens its DropDownItems.</summary>
Public Class RibbonButton
    Inherits RibbonItem
    Public Property Style As RibbonButtonStyle = RibbonButtonStyle.Normal
    Public Property DropDownArrowDirection As RibbonArrowDirection = RibbonArrowDirection.Down
    Public Property DropDownArrowSize As Size = New Size(5, 3)
    Public ReadOnly Property DropDownItems As RibbonItemCollection

    Public Sub New()
        DropDownItems = New RibbonItemCollection(Me)
    End Sub

    Friend Overrides ReadOnly Property Children As IEnumerable(Of RibbonItem)
        Get
            Return DropDownItems
        End Get
    End Property
End Class

''' <summary>An entry of the orb menu.</summary>
Public Class RibbonOrbMenuItem
    Inherits RibbonButton
End Class

''' <summary>A drop-down entry showing a description under its text.</summary>
Public Class RibbonDescriptionMenuItem
    Inherits RibbonButton
End Class

''' <summary>A row of small buttons side by side.</summary>
Public Class RibbonItemGroup
    Inherits RibbonItem
    Public ReadOnly Property Items As RibbonItemCollection

    Public Sub New()
        Items = New RibbonItemCollection(Me)
    End Sub

    Friend Overrides ReadOnly Property Children As IEnumerable(Of RibbonItem)
        Get
            Return Items
        End Get
    End Property
End Class

''' <summary>A text box whose drop-down holds the choices (a RibbonButtonList).</summary>
Public Class RibbonComboBox
    Inherits RibbonItem
    Public Property TextBoxText As String
    Public Property TextBoxWidth As Integer = 120
    Public Property AllowTextEdit As Boolean = True
    Public Property DropDownResizable As Boolean
    Public ReadOnly Property DropDownItems As RibbonItemCollection

    Public Sub New()
        DropDownItems = New RibbonItemCollection(Me)
    End Sub

    Friend Overrides ReadOnly Property Children As IEnumerable(Of RibbonItem)
        Get
            Return DropDownItems
        End Get
    End Property
End Class

''' <summary>A list of buttons, shown inside a combo box's drop-down.</summary>
Public Class RibbonButtonList
    Inherits RibbonItem
    Public Property FlowToBottom As Boolean
    Public Property ItemsSizeInDropwDownMode As Size
    Public ReadOnly Property Buttons As RibbonItemCollection

    Public Sub New()
        Buttons = New RibbonItemCollection(Me)
    End Sub

    Friend Overrides ReadOnly Property Children As IEnumerable(Of RibbonItem)
        Get
            Return Buttons
        End Get
    End Property
End Class

Public Class RibbonSeparator
    Inherits RibbonItem
End Class

''' <summary>Items of a panel, a drop-down, a group or a list; found by index or by Name.</summary>
Public Class RibbonItemCollection
    Inherits List(Of RibbonItem)
    Private ReadOnly m_OwnerItem As RibbonItem
    Private ReadOnly m_OwnerPanel As RibbonPanel
    Friend m_Ribbon As Ribbon

    Friend Sub New(ownerItem As RibbonItem)
        m_OwnerItem = ownerItem
    End Sub

    Friend Sub New(ownerPanel As RibbonPanel)
        m_OwnerPanel = ownerPanel
    End Sub

    Friend Sub New(owner As Ribbon)
        m_Ribbon = owner
    End Sub

    Default Public Overloads Property Item(index As Integer) As RibbonItem
        Get
            Return MyBase.Item(index)
        End Get
        Set(value As RibbonItem)
            MyBase.Item(index) = value
        End Set
    End Property

    Default Public Overloads ReadOnly Property Item(name As String) As RibbonItem
        Get
            For Each it As RibbonItem In Me
                If it.Name = name Then Return it
            Next
            Return Nothing
        End Get
    End Property

    Public Overloads Sub Add(item As RibbonItem)
        If m_OwnerItem IsNot Nothing Then item.OwnerItem = m_OwnerItem
        If m_OwnerPanel IsNot Nothing Then item.m_OwnerPanel = m_OwnerPanel
        If m_Ribbon IsNot Nothing Then item.m_Owner = m_Ribbon
        MyBase.Add(item)
        Changed()
    End Sub

    Public Overloads Sub Clear()
        MyBase.Clear()
        Changed()
    End Sub

    Private Sub Changed()
        Dim r As Ribbon = m_Ribbon
        If r Is Nothing AndAlso m_OwnerItem IsNot Nothing Then r = m_OwnerItem.Owner
        If r Is Nothing AndAlso m_OwnerPanel IsNot Nothing AndAlso m_OwnerPanel.OwnerTab IsNot Nothing Then r = m_OwnerPanel.OwnerTab.Owner
        If r IsNot Nothing Then r.RequestRepaint()
    End Sub
End Class

''' <summary>A tab of the ribbon holding panels.</summary>
<ToolboxItem(False)>
Public Class RibbonTab
    Inherits Component
    Public Property Name As String
    Public Property Tag As Object
    Public Property AltKey As String
    Public ReadOnly Property Panels As RibbonPanelCollection
    Friend m_Owner As Ribbon
    Friend TabBounds As Rectangle
    Private m_Text As String

    Public Sub New()
        Panels = New RibbonPanelCollection(Me)
    End Sub

    Public Property Text As String
        Get
            Return m_Text
        End Get
        Set(value As String)
            m_Text = value
            If m_Owner IsNot Nothing Then m_Owner.RequestRepaint()
        End Set
    End Property

    Public ReadOnly Property Owner As Ribbon
        Get
            Return m_Owner
        End Get
    End Property
End Class

''' <summary>A captioned group of items on a tab, with an optional "more" button in its corner.</summary>
Public Class RibbonPanel
    ''' <summary>
    ''' The library's RibbonPanel is a Component; this stub's panel derives from Object alone.
    ''' </summary>
    Public Property Name As String
    Public Property Text As String
    Public Property Tag As Object
    Public Property Image As Image
    Public Property AltKey As String
    Public Property Enabled As Boolean = True
    Public Property ButtonMoreVisible As Boolean
    Public Property ButtonMoreEnabled As Boolean = True
    Public Property ButtonMoreToolTip As String
    Public Property ButtonMoreToolTipTitle As String
    ''' <summary>The "more" button's place, in ribbon coordinates (empty when not shown).</summary>
    Public Property ButtonMoreBounds As Rectangle
    Public Property Bounds As Rectangle
    Public ReadOnly Property Items As RibbonItemCollection
    Friend m_OwnerTab As RibbonTab

    Public Sub New()
        Items = New RibbonItemCollection(Me)
    End Sub

    Public ReadOnly Property OwnerTab As RibbonTab
        Get
            Return m_OwnerTab
        End Get
    End Property
End Class

Public Class RibbonTabCollection
    Inherits List(Of RibbonTab)
    Private ReadOnly m_Owner As Ribbon

    Friend Sub New(owner As Ribbon)
        m_Owner = owner
    End Sub

    Default Public Overloads Property Item(index As Integer) As RibbonTab
        Get
            Return MyBase.Item(index)
        End Get
        Set(value As RibbonTab)
            MyBase.Item(index) = value
        End Set
    End Property

    Default Public Overloads ReadOnly Property Item(name As String) As RibbonTab
        Get
            For Each t As RibbonTab In Me
                If t.Name = name Then Return t
            Next
            Return Nothing
        End Get
    End Property

    Public Overloads Sub Add(tab As RibbonTab)
        tab.m_Owner = m_Owner
        MyBase.Add(tab)
        If m_Owner.ActiveTab Is Nothing Then m_Owner.ActiveTab = tab
        m_Owner.RequestRepaint()
    End Sub

    Public Overloads Sub Clear()
        MyBase.Clear()
        m_Owner.ActiveTab = Nothing
        m_Owner.RequestRepaint()
    End Sub
End Class

Public Class RibbonPanelCollection
    Inherits List(Of RibbonPanel)
    Private ReadOnly m_OwnerTab As RibbonTab

    Friend Sub New(ownerTab As RibbonTab)
        m_OwnerTab = ownerTab
    End Sub

    Default Public Overloads Property Item(index As Integer) As RibbonPanel
        Get
            Return MyBase.Item(index)
        End Get
        Set(value As RibbonPanel)
            MyBase.Item(index) = value
        End Set
    End Property

    Default Public Overloads ReadOnly Property Item(name As String) As RibbonPanel
        Get
            For Each p As RibbonPanel In Me
                If p.Name = name Then Return p
            Next
            Return Nothing
        End Get
    End Property

    Public Overloads Sub Add(panel As RibbonPanel)
        panel.m_OwnerTab = m_OwnerTab
        MyBase.Add(panel)
        If m_OwnerTab.Owner IsNot Nothing Then m_OwnerTab.Owner.RequestRepaint()
    End Sub
End Class

''' <summary>The orb's menu: commands, recent files and the option buttons at its foot.</summary>
<ToolboxItem(False)>
Public Class RibbonOrbDropDown
    Inherits Control
    Public Property BorderRoundness As Integer
    Public Property ItemLinked As Object
    Public ReadOnly Property MenuItems As RibbonItemCollection
    Public ReadOnly Property RecentItems As RibbonItemCollection
    Public ReadOnly Property OptionItems As RibbonItemCollection

    Friend Sub New(owner As Ribbon)
        MenuItems = New RibbonItemCollection(owner)
        RecentItems = New RibbonItemCollection(owner)
        OptionItems = New RibbonItemCollection(owner)
        Visible = False
    End Sub
End Class

''' <summary>The small buttons beside the orb and the drop-down that picks which are shown.</summary>
Public Class RibbonQuickAccessToolbar
    Inherits RibbonItem
    Public ReadOnly Property Items As RibbonItemCollection
    Public ReadOnly Property DropDownButton As RibbonButton

    Friend Sub New(owner As Ribbon)
        m_Owner = owner
        Items = New RibbonItemCollection(owner)
        DropDownButton = New RibbonButton With {.Name = "QuickAccessDropDownButton"}
        DropDownButton.m_Owner = owner
        DropDownButton.Style = RibbonButtonStyle.DropDown
    End Sub
End Class
