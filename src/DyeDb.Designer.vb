Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DyeDb"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DyeDb
    Inherits Global.System.Data.DataSet
    
    Private tableProcess As ProcessDataTable
    
    Private tableRecList As RecListDataTable
    
    Private tableProcStepName As ProcStepNameDataTable
    
    Private tableSelections As SelectionsDataTable
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property Process() As ProcessDataTable
        Get
            Return Me.tableProcess
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property RecList() As RecListDataTable
        Get
            Return Me.tableRecList
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property ProcStepName() As ProcStepNameDataTable
        Get
            Return Me.tableProcStepName
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property Selections() As SelectionsDataTable
        Get
            Return Me.tableSelections
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DyeDb"
        Me.EnforceConstraints = true
        Me.tableProcess = New ProcessDataTable()
        MyBase.Tables.Add(Me.tableProcess)
        Me.tableRecList = New RecListDataTable()
        MyBase.Tables.Add(Me.tableRecList)
        Me.tableProcStepName = New ProcStepNameDataTable()
        MyBase.Tables.Add(Me.tableProcStepName)
        Me.tableSelections = New SelectionsDataTable()
        MyBase.Tables.Add(Me.tableSelections)
    End Sub
    
    '''<summary>
    '''Adds the columns of a table: name and type, in pairs.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Shared Sub InitColumns(ByVal table As Global.System.Data.DataTable, ByVal ParamArray columns() As Object)
        Dim i As Integer = 0
        Do While (i < columns.Length)
            table.Columns.Add(New Global.System.Data.DataColumn(CType(columns(i),String), CType(columns((i + 1)),Global.System.Type), Nothing, Global.System.Data.MappingType.Element))
            i = (i + 2)
        Loop
    End Sub
    
    '''<summary>
    '''Sheets and recipes (DP_Process) with the customer's name and the name of their kind.
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class ProcessDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("Process")
            InitColumns(Me, "ProcId", GetType(Integer), "ProcDate", GetType(Date), "FormNo", GetType(String), "ColorNo", GetType(String),  _
                "CusName", GetType(String), "Pieces", GetType(Integer), "weight", GetType(Decimal), "ProdName", GetType(String),  _
                "MatCode", GetType(String), "MatName", GetType(String), "ProdColor", GetType(String), "MachineNo", GetType(String),  _
                "Shift", GetType(String), "FormName", GetType(String), "Remarks", GetType(String), "FormCategory", GetType(Integer),  _
                "DyeLotNo", GetType(String))
        End Sub
    End Class
    
    '''<summary>
    '''Recipes (DP_Process rows with FormCategory 0).
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class RecListDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("RecList")
            InitColumns(Me, "Procid", GetType(Integer), "ColorNo", GetType(String), "CusName", GetType(String), "MatCode", GetType(String),  _
                "MatName", GetType(String), "ProdColor", GetType(String), "Remarks", GetType(String))
        End Sub
    End Class
    
    '''<summary>
    '''Process step names (DP_Selections, mark 3).
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class ProcStepNameDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("ProcStepName")
            InitColumns(Me, "id", GetType(Integer), "ProcName", GetType(String))
        End Sub
    End Class
    
    '''<summary>
    '''Pick lists (DP_Selections).
    '''</summary>
    <Global.System.Serializable()>  _
    Partial Public Class SelectionsDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("Selections")
            InitColumns(Me, "ID", GetType(Integer), "mark", GetType(Integer), "selectedindex", GetType(Integer), "selectedname", GetType(String))
        End Sub
    End Class
End Class
