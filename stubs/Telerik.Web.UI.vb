' Stand-in for Telerik UI for ASP.NET AJAX (commercial, served by no registry), with only what the page uses:
' the grid and combo box work on ASP.NET's own controls; what acts only in the browser is accepted and does nothing.

Namespace Telerik.Web
    Public Class SkinRegistrar
        Public Shared Function GetWebResourceUrl(page As Page, type As Type, name As String) As String
            Return page.ClientScript.GetWebResourceUrl(type, name)
        End Function
    End Class
End Namespace

Namespace Telerik.Web.UI
    Public Class RadCodeBlock
        Inherits Control
    End Class

    ''' <summary>
    ''' A plain control that writes no script here, unlike Telerik's RadScriptManager, which derives
    ''' from ASP.NET's ScriptManager; AsyncPostBackTimeout is only stored.
    ''' </summary>
    Public Class RadScriptManager
        Inherits Control
        Public AsyncPostBackTimeout As Integer
    End Class

    ''' <summary>
    ''' AjaxSettings are read from markup but never used, so each postback here reloads the whole
    ''' page, where Telerik's manager updates only the listed controls by AJAX.
    ''' </summary>
    <ParseChildren(True)>
    Public Class RadAjaxManager
        Inherits Control
        Public AsyncPostBackTimeout As Integer
        Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)
    End Class

    Public Class AjaxSetting
        Public AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxUpdatedControl
        Public ControlID As String
    End Class

    ''' <summary>
    ''' A plain Panel here, so postbacks from inside it load the whole page rather than being AJAX
    ''' updates as in Telerik's panel.
    ''' </summary>
    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    Public Class GridNeedDataSourceEventArgs
        Inherits EventArgs
    End Class

    Public Class GridCommandEventArgs
        Inherits CommandEventArgs
        Public Sub New(e As CommandEventArgs)
            MyBase.New(e)
        End Sub
    End Class

    ' Sort expressions as "Field ASC" or "Field DESC".
    Public Class GridSortExpressionCollection
        Inherits List(Of String)
        Public Sub AddSortExpression(expression As String)
            Add(expression)
        End Sub
        Public Function GetSortString() As String
            Return String.Join(", ", Me)
        End Function
    End Class

    Public Class RadGrid
        Inherits GridView
        ''' <summary>
        ''' These flags are stored and never read, so they change nothing in the rendered grid.
        ''' </summary>
        Public ShowStatusBar, AllowColumnResize, EnableLinqExpressions As Boolean
        ''' <summary>
        ''' Skin is only stored, so no skin stylesheet is applied, unlike Telerik's grid.
        ''' </summary>
        Public Skin As String
        Public Event NeedDataSource(sender As Object, e As GridNeedDataSourceEventArgs)
        Public Event ItemCommand(sender As Object, e As GridCommandEventArgs)
        Public ReadOnly Property MasterTableView As New GridTableView(Me)
        Public ReadOnly Property GroupingSettings As New GridGroupingSettings
        Public ReadOnly Property ClientSettings As New GridClientSettings
        Public ReadOnly Property FilterMenu As New GridFilterMenu

        Public Property CurrentPageIndex As Integer
            Get
                Return PageIndex
            End Get
            Set(value As Integer)
                PageIndex = value
            End Set
        End Property

        Public Sub Rebind()
            RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs())
            Dim table = TryCast(DataSource, DataTable)
            If table IsNot Nothing Then DataSource = New DataView(table, "", MasterTableView.SortExpressions.GetSortString(), DataViewRowState.CurrentRows)
            DataBind()
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            If Not Page.IsPostBack Then Rebind()
        End Sub

        Protected Overrides Sub OnPageIndexChanging(e As GridViewPageEventArgs)
            CurrentPageIndex = e.NewPageIndex
            Rebind()
        End Sub

        ' A header click sorts its column ascending, a second click descending.
        Protected Overrides Sub OnSorting(e As GridViewSortEventArgs)
            ' Only ascending and descending alternate here, whereas Telerik's grid by default also
            ' clears the sort on a third click.
            Dim sort = MasterTableView.SortExpressions
            Dim direction = If(sort.GetSortString() = e.SortExpression & " ASC", " DESC", " ASC")
            sort.Clear()
            sort.AddSortExpression(e.SortExpression & direction)
            Rebind()
        End Sub

        Protected Overrides Sub OnRowCommand(e As GridViewCommandEventArgs)
            RaiseEvent ItemCommand(Me, New GridCommandEventArgs(e))
        End Sub

        Protected Overrides Function SaveViewState() As Object
            ViewState("Sort") = MasterTableView.SortExpressions.GetSortString()
            Return MyBase.SaveViewState()
        End Function

        Protected Overrides Sub LoadViewState(savedState As Object)
            MyBase.LoadViewState(savedState)
            If ViewState("Sort") <> "" Then MasterTableView.SortExpressions.AddSortExpression(ViewState("Sort"))
        End Sub
    End Class

    Public Class GridTableView
        Private ReadOnly Grid As RadGrid
        Public DataKeyNames, ClientDataKeyNames, HierarchyLoadMode As String
        Public AllowFilteringByColumn As Boolean
        Public ReadOnly Property PagerStyle As New GridPagerStyle
        Public ReadOnly Property SortExpressions As New GridSortExpressionCollection

        Public Sub New(grid As RadGrid)
            Me.Grid = grid
        End Sub

        Public ReadOnly Property Columns As DataControlFieldCollection
            Get
                Return Grid.Columns
            End Get
        End Property
    End Class

    Public Class GridPagerStyle
        Public Property Mode As String
    End Class

    Public Class GridTemplateColumn
        Inherits TemplateField
        Public UniqueName, DataField, DataType As String
    End Class

    Public Class GridGroupingSettings
        Public CaseSensitive As Boolean
    End Class

    Public Class GridClientSettings
        Public AllowColumnsReorder, ReorderColumnsOnClient, EnableRowHoverStyle As Boolean
        Public ColumnsReorderMethod As String
        Public ReadOnly Property Selecting As New GridSelecting
        Public ReadOnly Property Resizing As New GridResizing
    End Class

    Public Class GridSelecting
        Public AllowRowSelect As Boolean
    End Class

    Public Class GridResizing
        Public AllowResizeToFit, AllowColumnResize, AllowRowResize, ResizeGridOnColumnResize, ClipCellContentOnResize, EnableRealTimeResize As Boolean
    End Class

    Public Class GridFilterMenu
        Public EnableTheming As Boolean
        Public Skin As String
        Public ReadOnly Property CollapseAnimation As New AnimationSettings
    End Class

    Public Class AnimationSettings
        Public Duration As Integer
        Public Type As String
    End Class

    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Value As String

        Public Sub New(value As String)
            Me.Value = value
        End Sub
    End Class

    Public Class RadComboBoxItem
        Inherits WebControl
        Public Text, Value, ImageUrl As String
    End Class

    ' Renders a select of its items; the chosen item's value is posted back.
    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler
        Public AutoPostBack As Boolean
        ''' <summary>
        ''' OnClientSelectedIndexChanging is stored but never rendered, so no client handler runs
        ''' before the postback, unlike Telerik's combo box, which calls the named script function.
        ''' </summary>
        Public Skin, OnClientSelectedIndexChanging As String
        Public Event SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs)
        Public ReadOnly Property Items As New List(Of RadComboBoxItem)

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Select)
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return If(ViewState("SelectedIndex"), 0)
            End Get
            Set(value As Integer)
                ViewState("SelectedIndex") = value
            End Set
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            MyBase.AddAttributesToRender(writer)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If AutoPostBack Then writer.AddAttribute(HtmlTextWriterAttribute.Onchange, Page.ClientScript.GetPostBackEventReference(Me, ""))
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For i = 0 To Items.Count - 1
                If i = SelectedIndex Then writer.AddAttribute(HtmlTextWriterAttribute.Selected, "selected")
                writer.AddAttribute(HtmlTextWriterAttribute.Value, Items(i).Value & "")
                writer.RenderBeginTag(HtmlTextWriterTag.Option)
                writer.WriteEncodedText(Items(i).Text)
                writer.RenderEndTag()
            Next
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim index = Items.FindIndex(Function(item) item.Value = postCollection(postDataKey))
            If index < 0 OrElse index = SelectedIndex Then Return False
            SelectedIndex = index
            Return True
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs(Items(SelectedIndex).Value))
        End Sub
    End Class
End Namespace
