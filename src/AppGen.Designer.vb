Option Strict Off
Option Explicit On

''' <summary>
''' Data set tipizzato del catalogo APWGEN: utenti, abilitazioni, decodifiche della testata voce e righe temporanee delle stampe.
''' </summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
Partial Public Class AppGen
    Inherits Global.System.Data.DataSet
    
    Private tableT_TabSCTipo As T_TabSCTipoDataTable
    
    Private tableT_TabSCINPS As T_TabSCINPSDataTable
    
    Private tableT_TabSCIRPEF As T_TabSCIRPEFDataTable
    
    Private tableT_TabSCTFR As T_TabSCTFRDataTable
    
    Private tabletipiTot As tipiTotDataTable
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property T_TabSCTipo() As T_TabSCTipoDataTable
        Get
            Return Me.tableT_TabSCTipo
        End Get
    End Property
    
    Public ReadOnly Property T_TabSCINPS() As T_TabSCINPSDataTable
        Get
            Return Me.tableT_TabSCINPS
        End Get
    End Property
    
    Public ReadOnly Property T_TabSCIRPEF() As T_TabSCIRPEFDataTable
        Get
            Return Me.tableT_TabSCIRPEF
        End Get
    End Property
    
    Public ReadOnly Property T_TabSCTFR() As T_TabSCTFRDataTable
        Get
            Return Me.tableT_TabSCTFR
        End Get
    End Property
    
    Public ReadOnly Property tipiTot() As tipiTotDataTable
        Get
            Return Me.tabletipiTot
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "AppGen"
        Me.tableT_TabSCTipo = New T_TabSCTipoDataTable()
        MyBase.Tables.Add(Me.tableT_TabSCTipo)
        Me.tableT_TabSCINPS = New T_TabSCINPSDataTable()
        MyBase.Tables.Add(Me.tableT_TabSCINPS)
        Me.tableT_TabSCIRPEF = New T_TabSCIRPEFDataTable()
        MyBase.Tables.Add(Me.tableT_TabSCIRPEF)
        Me.tableT_TabSCTFR = New T_TabSCTFRDataTable()
        MyBase.Tables.Add(Me.tableT_TabSCTFR)
        Me.tabletipiTot = New tipiTotDataTable()
        MyBase.Tables.Add(Me.tabletipiTot)
    End Sub
    
    ''' <summary>
    ''' Utente della procedura (UserName).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class A_UtentiDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "A_Utenti"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New A_UtentiDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("UserName", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Intestatario dell'abilitazione di un programma (Nominativo).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class A_AbilitazioniDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "A_Abilitazioni"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New A_AbilitazioniDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("Nominativo", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Decodifica Tipo della testata voce (Codice, Cod_Desc).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class T_TabSCTipoDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "T_TabSCTipo"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New T_TabSCTipoDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("Codice", GetType(String))
            MyBase.Columns.Add("Cod_Desc", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Decodifica INPS della testata voce (Codice, Cod_Desc).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class T_TabSCINPSDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "T_TabSCINPS"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New T_TabSCINPSDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("Codice", GetType(String))
            MyBase.Columns.Add("Cod_Desc", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Decodifica IRPEF della testata voce (Codice, Cod_Desc).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class T_TabSCIRPEFDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "T_TabSCIRPEF"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New T_TabSCIRPEFDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("Codice", GetType(String))
            MyBase.Columns.Add("Cod_Desc", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Decodifica TFR della testata voce (Codice, Cod_Desc).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class T_TabSCTFRDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "T_TabSCTFR"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New T_TabSCTFRDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("Codice", GetType(String))
            MyBase.Columns.Add("Cod_Desc", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Segni dei totalizzatori DP1201-DP1210 (valore).
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class tipiTotDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "tipiTot"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New tipiTotDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("valore", GetType(String))
        End Sub
    End Class
    
    ''' <summary>
    ''' Righe temporanee delle stampe. Le colonne sono nell'ordine che clsStampeTemporanee.Addnew presuppone.
    ''' </summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Partial Public Class W_TmpStampaDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New
            Me.TableName = "W_TmpStampa"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New W_TmpStampaDataTable()
        End Function
        
        Private Sub InitClass()
            MyBase.Columns.Add("IDUtente", GetType(Integer))
            MyBase.Columns.Add("CodErogante", GetType(Integer))
            MyBase.Columns.Add("CodDipendente", GetType(Integer))
            MyBase.Columns.Add("Pagina", GetType(Integer))
            MyBase.Columns.Add("Modello", GetType(Integer))
            MyBase.Columns.Add("Quadro", GetType(Integer))
            MyBase.Columns.Add("Livello1", GetType(String))
            MyBase.Columns.Add("Livello2", GetType(String))
            MyBase.Columns.Add("Livello3", GetType(String))
            MyBase.Columns.Add("TipoOrdinamento", GetType(String))
            MyBase.Columns.Add("Ordinamento", GetType(String))
            MyBase.Columns.Add("TMP001", GetType(String))
            MyBase.Columns.Add("TMP002", GetType(String))
            MyBase.Columns.Add("TMP003", GetType(String))
            MyBase.Columns.Add("TMP004", GetType(String))
            MyBase.Columns.Add("TMP005", GetType(String))
            MyBase.Columns.Add("TMP006", GetType(String))
            MyBase.Columns.Add("TMP007", GetType(String))
            MyBase.Columns.Add("TMP008", GetType(String))
            MyBase.Columns.Add("TMP009", GetType(String))
            MyBase.Columns.Add("TMP010", GetType(String))
            MyBase.Columns.Add("TMP011", GetType(String))
            MyBase.Columns.Add("TMP012", GetType(String))
            MyBase.Columns.Add("TMP013", GetType(String))
            MyBase.Columns.Add("TMP014", GetType(String))
            MyBase.Columns.Add("TMP015", GetType(String))
            MyBase.Columns.Add("TMP016", GetType(String))
            MyBase.Columns.Add("TMP017", GetType(String))
            MyBase.Columns.Add("TMP018", GetType(String))
            MyBase.Columns.Add("TMP019", GetType(String))
            MyBase.Columns.Add("TMP020", GetType(String))
            MyBase.Columns.Add("TMP021", GetType(String))
            MyBase.Columns.Add("TMP022", GetType(String))
            MyBase.Columns.Add("TMP023", GetType(String))
            MyBase.Columns.Add("TMP024", GetType(String))
            MyBase.Columns.Add("TMP025", GetType(String))
            MyBase.Columns.Add("TMP026", GetType(String))
            MyBase.Columns.Add("TMP027", GetType(String))
            MyBase.Columns.Add("TMP028", GetType(String))
            MyBase.Columns.Add("TMP029", GetType(String))
            MyBase.Columns.Add("TMP030", GetType(String))
            MyBase.Columns.Add("TMP031", GetType(String))
            MyBase.Columns.Add("TMP032", GetType(String))
            MyBase.Columns.Add("TMP033", GetType(String))
            MyBase.Columns.Add("TMP034", GetType(String))
            MyBase.Columns.Add("TMP035", GetType(String))
            MyBase.Columns.Add("TMP036", GetType(String))
            MyBase.Columns.Add("TMP037", GetType(String))
            MyBase.Columns.Add("TMP038", GetType(String))
            MyBase.Columns.Add("TMP039", GetType(String))
            MyBase.Columns.Add("TMP040", GetType(String))
            MyBase.Columns.Add("TMP041", GetType(String))
            MyBase.Columns.Add("TMP042", GetType(String))
            MyBase.Columns.Add("TMP043", GetType(String))
            MyBase.Columns.Add("TMP044", GetType(String))
            MyBase.Columns.Add("TMP045", GetType(String))
            MyBase.Columns.Add("TMP046", GetType(String))
            MyBase.Columns.Add("TMP047", GetType(String))
            MyBase.Columns.Add("TMP048", GetType(String))
            MyBase.Columns.Add("TMP049", GetType(String))
            MyBase.Columns.Add("TMP050", GetType(String))
            MyBase.Columns.Add("TMP051", GetType(String))
            MyBase.Columns.Add("TMP052", GetType(String))
            MyBase.Columns.Add("TMP053", GetType(String))
            MyBase.Columns.Add("TMP054", GetType(String))
            MyBase.Columns.Add("TMP055", GetType(String))
            MyBase.Columns.Add("TMP056", GetType(String))
            MyBase.Columns.Add("TMP057", GetType(String))
            MyBase.Columns.Add("TMP058", GetType(String))
            MyBase.Columns.Add("TMP059", GetType(String))
            MyBase.Columns.Add("TMP060", GetType(String))
            MyBase.Columns.Add("TMP061", GetType(String))
            MyBase.Columns.Add("TMP062", GetType(String))
            MyBase.Columns.Add("TMP063", GetType(String))
            MyBase.Columns.Add("TMP064", GetType(String))
            MyBase.Columns.Add("TMP065", GetType(String))
            MyBase.Columns.Add("TMP066", GetType(String))
            MyBase.Columns.Add("TMP067", GetType(String))
            MyBase.Columns.Add("TMP068", GetType(String))
            MyBase.Columns.Add("TMP069", GetType(String))
            MyBase.Columns.Add("TMP070", GetType(String))
            MyBase.Columns.Add("TMP071", GetType(String))
            MyBase.Columns.Add("TMP072", GetType(String))
            MyBase.Columns.Add("TMP073", GetType(String))
            MyBase.Columns.Add("TMP074", GetType(String))
            MyBase.Columns.Add("TMP075", GetType(String))
            MyBase.Columns.Add("TMP076", GetType(String))
            MyBase.Columns.Add("TMP077", GetType(String))
            MyBase.Columns.Add("TMP078", GetType(String))
            MyBase.Columns.Add("TMP079", GetType(String))
            MyBase.Columns.Add("TMP080", GetType(String))
            MyBase.Columns.Add("TMP081", GetType(String))
            MyBase.Columns.Add("TMP082", GetType(String))
            MyBase.Columns.Add("TMP083", GetType(String))
            MyBase.Columns.Add("TMP084", GetType(String))
            MyBase.Columns.Add("TMP085", GetType(String))
            MyBase.Columns.Add("TMP086", GetType(String))
            MyBase.Columns.Add("TMP087", GetType(String))
            MyBase.Columns.Add("TMP088", GetType(String))
            MyBase.Columns.Add("TMP089", GetType(String))
            MyBase.Columns.Add("TMP090", GetType(String))
            MyBase.Columns.Add("TMP091", GetType(String))
            MyBase.Columns.Add("TMP092", GetType(String))
            MyBase.Columns.Add("TMP093", GetType(String))
            MyBase.Columns.Add("TMP094", GetType(String))
            MyBase.Columns.Add("TMP095", GetType(String))
            MyBase.Columns.Add("TMP096", GetType(String))
            MyBase.Columns.Add("TMP097", GetType(String))
            MyBase.Columns.Add("TMP098", GetType(String))
            MyBase.Columns.Add("TMP099", GetType(String))
            MyBase.Columns.Add("TMP100", GetType(String))
            MyBase.Columns.Add("TMP101", GetType(String))
            MyBase.Columns.Add("TMP102", GetType(String))
            MyBase.Columns.Add("TMP103", GetType(String))
            MyBase.Columns.Add("TMP104", GetType(String))
            MyBase.Columns.Add("TMP105", GetType(String))
            MyBase.Columns.Add("TMP106", GetType(String))
            MyBase.Columns.Add("TMP107", GetType(String))
            MyBase.Columns.Add("TMP108", GetType(String))
            MyBase.Columns.Add("TMP109", GetType(String))
            MyBase.Columns.Add("TMP110", GetType(String))
            MyBase.Columns.Add("TMP111", GetType(String))
            MyBase.Columns.Add("TMP112", GetType(String))
            MyBase.Columns.Add("TMP113", GetType(String))
            MyBase.Columns.Add("TMP114", GetType(String))
            MyBase.Columns.Add("TMP115", GetType(String))
            MyBase.Columns.Add("TMP116", GetType(String))
            MyBase.Columns.Add("TMP117", GetType(String))
            MyBase.Columns.Add("TMP118", GetType(String))
            MyBase.Columns.Add("TMP119", GetType(String))
            MyBase.Columns.Add("TMP120", GetType(String))
            MyBase.Columns.Add("TMP121", GetType(String))
            MyBase.Columns.Add("TMP122", GetType(String))
            MyBase.Columns.Add("TMP123", GetType(String))
            MyBase.Columns.Add("TMP124", GetType(String))
            MyBase.Columns.Add("TMP125", GetType(String))
            MyBase.Columns.Add("TMP126", GetType(String))
            MyBase.Columns.Add("TMP127", GetType(String))
            MyBase.Columns.Add("TMP128", GetType(String))
            MyBase.Columns.Add("TMP129", GetType(String))
            MyBase.Columns.Add("TMP130", GetType(String))
            MyBase.Columns.Add("TMP131", GetType(String))
            MyBase.Columns.Add("TMP132", GetType(String))
            MyBase.Columns.Add("TMP133", GetType(String))
            MyBase.Columns.Add("TMP134", GetType(String))
            MyBase.Columns.Add("TMP135", GetType(String))
            MyBase.Columns.Add("TMP136", GetType(String))
            MyBase.Columns.Add("TMP137", GetType(String))
            MyBase.Columns.Add("TMP138", GetType(String))
            MyBase.Columns.Add("TMP139", GetType(String))
            MyBase.Columns.Add("TMP140", GetType(String))
            MyBase.Columns.Add("TMP141", GetType(String))
            MyBase.Columns.Add("TMP142", GetType(String))
            MyBase.Columns.Add("TMP143", GetType(String))
            MyBase.Columns.Add("TMP144", GetType(String))
            MyBase.Columns.Add("TMP145", GetType(String))
            MyBase.Columns.Add("TMP146", GetType(String))
            MyBase.Columns.Add("TMP147", GetType(String))
            MyBase.Columns.Add("TMP148", GetType(String))
            MyBase.Columns.Add("TMP149", GetType(String))
            MyBase.Columns.Add("TMP150", GetType(String))
            MyBase.Columns.Add("TMP151", GetType(String))
            MyBase.Columns.Add("TMP152", GetType(String))
            MyBase.Columns.Add("TMP153", GetType(String))
            MyBase.Columns.Add("TMP154", GetType(String))
            MyBase.Columns.Add("TMP155", GetType(String))
            MyBase.Columns.Add("TMP156", GetType(String))
            MyBase.Columns.Add("TMP157", GetType(String))
            MyBase.Columns.Add("TMP158", GetType(String))
            MyBase.Columns.Add("TMP159", GetType(String))
            MyBase.Columns.Add("TMP160", GetType(String))
            MyBase.Columns.Add("TMP161", GetType(String))
            MyBase.Columns.Add("TMP162", GetType(String))
            MyBase.Columns.Add("TMP163", GetType(String))
            MyBase.Columns.Add("TMP164", GetType(String))
            MyBase.Columns.Add("TMP165", GetType(String))
            MyBase.Columns.Add("TMP166", GetType(String))
            MyBase.Columns.Add("TMP167", GetType(String))
            MyBase.Columns.Add("TMP168", GetType(String))
            MyBase.Columns.Add("TMP169", GetType(String))
            MyBase.Columns.Add("TMP170", GetType(String))
            MyBase.Columns.Add("TMP171", GetType(String))
            MyBase.Columns.Add("TMP172", GetType(String))
            MyBase.Columns.Add("TMP173", GetType(String))
            MyBase.Columns.Add("TMP174", GetType(String))
            MyBase.Columns.Add("TMP175", GetType(String))
            MyBase.Columns.Add("TMP176", GetType(String))
            MyBase.Columns.Add("TMP177", GetType(String))
            MyBase.Columns.Add("TMP178", GetType(String))
            MyBase.Columns.Add("TMP179", GetType(String))
            MyBase.Columns.Add("TMP180", GetType(String))
            MyBase.Columns.Add("TMP181", GetType(String))
            MyBase.Columns.Add("TMP182", GetType(String))
            MyBase.Columns.Add("TMP183", GetType(String))
            MyBase.Columns.Add("TMP184", GetType(String))
            MyBase.Columns.Add("TMP185", GetType(String))
            MyBase.Columns.Add("TMP186", GetType(String))
            MyBase.Columns.Add("TMP187", GetType(String))
            MyBase.Columns.Add("TMP188", GetType(String))
            MyBase.Columns.Add("TMP189", GetType(String))
            MyBase.Columns.Add("TMP190", GetType(String))
            MyBase.Columns.Add("TMP191", GetType(String))
            MyBase.Columns.Add("TMP192", GetType(String))
            MyBase.Columns.Add("TMP193", GetType(String))
            MyBase.Columns.Add("TMP194", GetType(String))
            MyBase.Columns.Add("TMP195", GetType(String))
            MyBase.Columns.Add("TMP196", GetType(String))
            MyBase.Columns.Add("TMP197", GetType(String))
            MyBase.Columns.Add("TMP198", GetType(String))
            MyBase.Columns.Add("TMP199", GetType(String))
            MyBase.Columns.Add("TMP200", GetType(String))
            MyBase.Columns.Add("Note", GetType(String))
            MyBase.Columns.Add("t01", GetType(Boolean))
            MyBase.Columns.Add("t02", GetType(Boolean))
            MyBase.Columns.Add("t03", GetType(Boolean))
            MyBase.Columns.Add("t04", GetType(Boolean))
            MyBase.Columns.Add("t05", GetType(Boolean))
            MyBase.Columns.Add("t06", GetType(Boolean))
            MyBase.Columns.Add("t07", GetType(Boolean))
            MyBase.Columns.Add("t08", GetType(Boolean))
            MyBase.Columns.Add("t09", GetType(Boolean))
            MyBase.Columns.Add("t10", GetType(Boolean))
            MyBase.Columns.Add("t11", GetType(Boolean))
            MyBase.Columns.Add("t12", GetType(Boolean))
            MyBase.Columns.Add("t13", GetType(Boolean))
            MyBase.Columns.Add("t14", GetType(Boolean))
            MyBase.Columns.Add("t15", GetType(Boolean))
            MyBase.Columns.Add("t16", GetType(Boolean))
            MyBase.Columns.Add("t17", GetType(Boolean))
            MyBase.Columns.Add("t18", GetType(Boolean))
            MyBase.Columns.Add("t19", GetType(Boolean))
            MyBase.Columns.Add("t20", GetType(Boolean))
            MyBase.Columns.Add("t21", GetType(Boolean))
            MyBase.Columns.Add("t22", GetType(Boolean))
            MyBase.Columns.Add("t23", GetType(Boolean))
            MyBase.Columns.Add("t24", GetType(Boolean))
            MyBase.Columns.Add("t25", GetType(Boolean))
            MyBase.Columns.Add("t26", GetType(Boolean))
            MyBase.Columns.Add("t27", GetType(Boolean))
            MyBase.Columns.Add("t28", GetType(Boolean))
            MyBase.Columns.Add("t29", GetType(Boolean))
            MyBase.Columns.Add("t30", GetType(Boolean))
            MyBase.Columns.Add("n01", GetType(Double))
            MyBase.Columns.Add("n02", GetType(Double))
            MyBase.Columns.Add("n03", GetType(Double))
            MyBase.Columns.Add("n04", GetType(Double))
            MyBase.Columns.Add("n05", GetType(Double))
            MyBase.Columns.Add("n06", GetType(Double))
            MyBase.Columns.Add("n07", GetType(Double))
            MyBase.Columns.Add("n08", GetType(Double))
            MyBase.Columns.Add("n09", GetType(Double))
            MyBase.Columns.Add("n10", GetType(Double))
            MyBase.Columns.Add("n11", GetType(Double))
            MyBase.Columns.Add("n12", GetType(Double))
            MyBase.Columns.Add("n13", GetType(Double))
            MyBase.Columns.Add("n14", GetType(Double))
            MyBase.Columns.Add("n15", GetType(Double))
            MyBase.Columns.Add("Logo", GetType(Byte()))
        End Sub
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New W_TmpStampaRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(W_TmpStampaRow)
        End Function
    End Class
    
    ''' <summary>
    ''' Riga tipizzata di W_TmpStampa.
    ''' </summary>
    Partial Public Class W_TmpStampaRow
        Inherits Global.System.Data.DataRow
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
        Public Property IDUtente() As Integer
            Get
                Return CType(Me("IDUtente"),Integer)
            End Get
            Set
                Me("IDUtente") = value
            End Set
        End Property
        
        Public Property CodErogante() As Integer
            Get
                Return CType(Me("CodErogante"),Integer)
            End Get
            Set
                Me("CodErogante") = value
            End Set
        End Property
        
        Public Property CodDipendente() As Integer
            Get
                Return CType(Me("CodDipendente"),Integer)
            End Get
            Set
                Me("CodDipendente") = value
            End Set
        End Property
        
        Public Property Pagina() As Integer
            Get
                Return CType(Me("Pagina"),Integer)
            End Get
            Set
                Me("Pagina") = value
            End Set
        End Property
        
        Public Property Modello() As Integer
            Get
                Return CType(Me("Modello"),Integer)
            End Get
            Set
                Me("Modello") = value
            End Set
        End Property
        
        Public Property Quadro() As Integer
            Get
                Return CType(Me("Quadro"),Integer)
            End Get
            Set
                Me("Quadro") = value
            End Set
        End Property
        
        Public Property Livello1() As String
            Get
                Return CType(Me("Livello1"),String)
            End Get
            Set
                Me("Livello1") = value
            End Set
        End Property
        
        Public Property Livello2() As String
            Get
                Return CType(Me("Livello2"),String)
            End Get
            Set
                Me("Livello2") = value
            End Set
        End Property
        
        Public Property Livello3() As String
            Get
                Return CType(Me("Livello3"),String)
            End Get
            Set
                Me("Livello3") = value
            End Set
        End Property
        
        Public Property TipoOrdinamento() As String
            Get
                Return CType(Me("TipoOrdinamento"),String)
            End Get
            Set
                Me("TipoOrdinamento") = value
            End Set
        End Property
        
        Public Property Ordinamento() As String
            Get
                Return CType(Me("Ordinamento"),String)
            End Get
            Set
                Me("Ordinamento") = value
            End Set
        End Property
        
        Public Property TMP001() As String
            Get
                Return CType(Me("TMP001"),String)
            End Get
            Set
                Me("TMP001") = value
            End Set
        End Property
        
        Public Property TMP002() As String
            Get
                Return CType(Me("TMP002"),String)
            End Get
            Set
                Me("TMP002") = value
            End Set
        End Property
        
        Public Property TMP003() As String
            Get
                Return CType(Me("TMP003"),String)
            End Get
            Set
                Me("TMP003") = value
            End Set
        End Property
        
        Public Property TMP004() As String
            Get
                Return CType(Me("TMP004"),String)
            End Get
            Set
                Me("TMP004") = value
            End Set
        End Property
        
        Public Property TMP005() As String
            Get
                Return CType(Me("TMP005"),String)
            End Get
            Set
                Me("TMP005") = value
            End Set
        End Property
        
        Public Property TMP006() As String
            Get
                Return CType(Me("TMP006"),String)
            End Get
            Set
                Me("TMP006") = value
            End Set
        End Property
        
        Public Property TMP007() As String
            Get
                Return CType(Me("TMP007"),String)
            End Get
            Set
                Me("TMP007") = value
            End Set
        End Property
        
        Public Property TMP008() As String
            Get
                Return CType(Me("TMP008"),String)
            End Get
            Set
                Me("TMP008") = value
            End Set
        End Property
        
        Public Property TMP009() As String
            Get
                Return CType(Me("TMP009"),String)
            End Get
            Set
                Me("TMP009") = value
            End Set
        End Property
        
        Public Property TMP010() As String
            Get
                Return CType(Me("TMP010"),String)
            End Get
            Set
                Me("TMP010") = value
            End Set
        End Property
        
        Public Property TMP011() As String
            Get
                Return CType(Me("TMP011"),String)
            End Get
            Set
                Me("TMP011") = value
            End Set
        End Property
        
        Public Property TMP012() As String
            Get
                Return CType(Me("TMP012"),String)
            End Get
            Set
                Me("TMP012") = value
            End Set
        End Property
        
        Public Property TMP013() As String
            Get
                Return CType(Me("TMP013"),String)
            End Get
            Set
                Me("TMP013") = value
            End Set
        End Property
        
        Public Property TMP014() As String
            Get
                Return CType(Me("TMP014"),String)
            End Get
            Set
                Me("TMP014") = value
            End Set
        End Property
        
        Public Property TMP015() As String
            Get
                Return CType(Me("TMP015"),String)
            End Get
            Set
                Me("TMP015") = value
            End Set
        End Property
        
        Public Property TMP016() As String
            Get
                Return CType(Me("TMP016"),String)
            End Get
            Set
                Me("TMP016") = value
            End Set
        End Property
        
        Public Property TMP017() As String
            Get
                Return CType(Me("TMP017"),String)
            End Get
            Set
                Me("TMP017") = value
            End Set
        End Property
        
        Public Property TMP018() As String
            Get
                Return CType(Me("TMP018"),String)
            End Get
            Set
                Me("TMP018") = value
            End Set
        End Property
        
        Public Property TMP019() As String
            Get
                Return CType(Me("TMP019"),String)
            End Get
            Set
                Me("TMP019") = value
            End Set
        End Property
        
        Public Property TMP020() As String
            Get
                Return CType(Me("TMP020"),String)
            End Get
            Set
                Me("TMP020") = value
            End Set
        End Property
        
        Public Property TMP021() As String
            Get
                Return CType(Me("TMP021"),String)
            End Get
            Set
                Me("TMP021") = value
            End Set
        End Property
        
        Public Property TMP022() As String
            Get
                Return CType(Me("TMP022"),String)
            End Get
            Set
                Me("TMP022") = value
            End Set
        End Property
        
        Public Property TMP023() As String
            Get
                Return CType(Me("TMP023"),String)
            End Get
            Set
                Me("TMP023") = value
            End Set
        End Property
        
        Public Property TMP024() As String
            Get
                Return CType(Me("TMP024"),String)
            End Get
            Set
                Me("TMP024") = value
            End Set
        End Property
        
        Public Property TMP025() As String
            Get
                Return CType(Me("TMP025"),String)
            End Get
            Set
                Me("TMP025") = value
            End Set
        End Property
        
        Public Property TMP026() As String
            Get
                Return CType(Me("TMP026"),String)
            End Get
            Set
                Me("TMP026") = value
            End Set
        End Property
        
        Public Property TMP027() As String
            Get
                Return CType(Me("TMP027"),String)
            End Get
            Set
                Me("TMP027") = value
            End Set
        End Property
        
        Public Property TMP028() As String
            Get
                Return CType(Me("TMP028"),String)
            End Get
            Set
                Me("TMP028") = value
            End Set
        End Property
        
        Public Property TMP029() As String
            Get
                Return CType(Me("TMP029"),String)
            End Get
            Set
                Me("TMP029") = value
            End Set
        End Property
        
        Public Property TMP030() As String
            Get
                Return CType(Me("TMP030"),String)
            End Get
            Set
                Me("TMP030") = value
            End Set
        End Property
        
        Public Property TMP031() As String
            Get
                Return CType(Me("TMP031"),String)
            End Get
            Set
                Me("TMP031") = value
            End Set
        End Property
        
        Public Property TMP032() As String
            Get
                Return CType(Me("TMP032"),String)
            End Get
            Set
                Me("TMP032") = value
            End Set
        End Property
        
        Public Property TMP033() As String
            Get
                Return CType(Me("TMP033"),String)
            End Get
            Set
                Me("TMP033") = value
            End Set
        End Property
        
        Public Property TMP034() As String
            Get
                Return CType(Me("TMP034"),String)
            End Get
            Set
                Me("TMP034") = value
            End Set
        End Property
        
        Public Property TMP035() As String
            Get
                Return CType(Me("TMP035"),String)
            End Get
            Set
                Me("TMP035") = value
            End Set
        End Property
        
        Public Property TMP036() As String
            Get
                Return CType(Me("TMP036"),String)
            End Get
            Set
                Me("TMP036") = value
            End Set
        End Property
        
        Public Property TMP037() As String
            Get
                Return CType(Me("TMP037"),String)
            End Get
            Set
                Me("TMP037") = value
            End Set
        End Property
        
        Public Property TMP038() As String
            Get
                Return CType(Me("TMP038"),String)
            End Get
            Set
                Me("TMP038") = value
            End Set
        End Property
        
        Public Property TMP039() As String
            Get
                Return CType(Me("TMP039"),String)
            End Get
            Set
                Me("TMP039") = value
            End Set
        End Property
        
        Public Property TMP040() As String
            Get
                Return CType(Me("TMP040"),String)
            End Get
            Set
                Me("TMP040") = value
            End Set
        End Property
        
        Public Property TMP041() As String
            Get
                Return CType(Me("TMP041"),String)
            End Get
            Set
                Me("TMP041") = value
            End Set
        End Property
        
        Public Property TMP042() As String
            Get
                Return CType(Me("TMP042"),String)
            End Get
            Set
                Me("TMP042") = value
            End Set
        End Property
        
        Public Property TMP043() As String
            Get
                Return CType(Me("TMP043"),String)
            End Get
            Set
                Me("TMP043") = value
            End Set
        End Property
        
        Public Property TMP044() As String
            Get
                Return CType(Me("TMP044"),String)
            End Get
            Set
                Me("TMP044") = value
            End Set
        End Property
        
        Public Property TMP045() As String
            Get
                Return CType(Me("TMP045"),String)
            End Get
            Set
                Me("TMP045") = value
            End Set
        End Property
        
        Public Property TMP046() As String
            Get
                Return CType(Me("TMP046"),String)
            End Get
            Set
                Me("TMP046") = value
            End Set
        End Property
        
        Public Property TMP047() As String
            Get
                Return CType(Me("TMP047"),String)
            End Get
            Set
                Me("TMP047") = value
            End Set
        End Property
        
        Public Property TMP048() As String
            Get
                Return CType(Me("TMP048"),String)
            End Get
            Set
                Me("TMP048") = value
            End Set
        End Property
        
        Public Property TMP049() As String
            Get
                Return CType(Me("TMP049"),String)
            End Get
            Set
                Me("TMP049") = value
            End Set
        End Property
        
        Public Property TMP050() As String
            Get
                Return CType(Me("TMP050"),String)
            End Get
            Set
                Me("TMP050") = value
            End Set
        End Property
        
        Public Property TMP051() As String
            Get
                Return CType(Me("TMP051"),String)
            End Get
            Set
                Me("TMP051") = value
            End Set
        End Property
        
        Public Property TMP052() As String
            Get
                Return CType(Me("TMP052"),String)
            End Get
            Set
                Me("TMP052") = value
            End Set
        End Property
        
        Public Property TMP053() As String
            Get
                Return CType(Me("TMP053"),String)
            End Get
            Set
                Me("TMP053") = value
            End Set
        End Property
        
        Public Property TMP054() As String
            Get
                Return CType(Me("TMP054"),String)
            End Get
            Set
                Me("TMP054") = value
            End Set
        End Property
        
        Public Property TMP055() As String
            Get
                Return CType(Me("TMP055"),String)
            End Get
            Set
                Me("TMP055") = value
            End Set
        End Property
        
        Public Property TMP056() As String
            Get
                Return CType(Me("TMP056"),String)
            End Get
            Set
                Me("TMP056") = value
            End Set
        End Property
        
        Public Property TMP057() As String
            Get
                Return CType(Me("TMP057"),String)
            End Get
            Set
                Me("TMP057") = value
            End Set
        End Property
        
        Public Property TMP058() As String
            Get
                Return CType(Me("TMP058"),String)
            End Get
            Set
                Me("TMP058") = value
            End Set
        End Property
        
        Public Property TMP059() As String
            Get
                Return CType(Me("TMP059"),String)
            End Get
            Set
                Me("TMP059") = value
            End Set
        End Property
        
        Public Property TMP060() As String
            Get
                Return CType(Me("TMP060"),String)
            End Get
            Set
                Me("TMP060") = value
            End Set
        End Property
        
        Public Property TMP061() As String
            Get
                Return CType(Me("TMP061"),String)
            End Get
            Set
                Me("TMP061") = value
            End Set
        End Property
        
        Public Property TMP062() As String
            Get
                Return CType(Me("TMP062"),String)
            End Get
            Set
                Me("TMP062") = value
            End Set
        End Property
        
        Public Property TMP063() As String
            Get
                Return CType(Me("TMP063"),String)
            End Get
            Set
                Me("TMP063") = value
            End Set
        End Property
        
        Public Property TMP064() As String
            Get
                Return CType(Me("TMP064"),String)
            End Get
            Set
                Me("TMP064") = value
            End Set
        End Property
        
        Public Property TMP065() As String
            Get
                Return CType(Me("TMP065"),String)
            End Get
            Set
                Me("TMP065") = value
            End Set
        End Property
        
        Public Property TMP066() As String
            Get
                Return CType(Me("TMP066"),String)
            End Get
            Set
                Me("TMP066") = value
            End Set
        End Property
        
        Public Property TMP067() As String
            Get
                Return CType(Me("TMP067"),String)
            End Get
            Set
                Me("TMP067") = value
            End Set
        End Property
        
        Public Property TMP068() As String
            Get
                Return CType(Me("TMP068"),String)
            End Get
            Set
                Me("TMP068") = value
            End Set
        End Property
        
        Public Property TMP069() As String
            Get
                Return CType(Me("TMP069"),String)
            End Get
            Set
                Me("TMP069") = value
            End Set
        End Property
        
        Public Property TMP070() As String
            Get
                Return CType(Me("TMP070"),String)
            End Get
            Set
                Me("TMP070") = value
            End Set
        End Property
        
        Public Property TMP071() As String
            Get
                Return CType(Me("TMP071"),String)
            End Get
            Set
                Me("TMP071") = value
            End Set
        End Property
        
        Public Property TMP072() As String
            Get
                Return CType(Me("TMP072"),String)
            End Get
            Set
                Me("TMP072") = value
            End Set
        End Property
        
        Public Property TMP073() As String
            Get
                Return CType(Me("TMP073"),String)
            End Get
            Set
                Me("TMP073") = value
            End Set
        End Property
        
        Public Property TMP074() As String
            Get
                Return CType(Me("TMP074"),String)
            End Get
            Set
                Me("TMP074") = value
            End Set
        End Property
        
        Public Property TMP075() As String
            Get
                Return CType(Me("TMP075"),String)
            End Get
            Set
                Me("TMP075") = value
            End Set
        End Property
        
        Public Property TMP076() As String
            Get
                Return CType(Me("TMP076"),String)
            End Get
            Set
                Me("TMP076") = value
            End Set
        End Property
        
        Public Property TMP077() As String
            Get
                Return CType(Me("TMP077"),String)
            End Get
            Set
                Me("TMP077") = value
            End Set
        End Property
        
        Public Property TMP078() As String
            Get
                Return CType(Me("TMP078"),String)
            End Get
            Set
                Me("TMP078") = value
            End Set
        End Property
        
        Public Property TMP079() As String
            Get
                Return CType(Me("TMP079"),String)
            End Get
            Set
                Me("TMP079") = value
            End Set
        End Property
        
        Public Property TMP080() As String
            Get
                Return CType(Me("TMP080"),String)
            End Get
            Set
                Me("TMP080") = value
            End Set
        End Property
        
        Public Property TMP081() As String
            Get
                Return CType(Me("TMP081"),String)
            End Get
            Set
                Me("TMP081") = value
            End Set
        End Property
        
        Public Property TMP082() As String
            Get
                Return CType(Me("TMP082"),String)
            End Get
            Set
                Me("TMP082") = value
            End Set
        End Property
        
        Public Property TMP083() As String
            Get
                Return CType(Me("TMP083"),String)
            End Get
            Set
                Me("TMP083") = value
            End Set
        End Property
        
        Public Property TMP084() As String
            Get
                Return CType(Me("TMP084"),String)
            End Get
            Set
                Me("TMP084") = value
            End Set
        End Property
        
        Public Property TMP085() As String
            Get
                Return CType(Me("TMP085"),String)
            End Get
            Set
                Me("TMP085") = value
            End Set
        End Property
        
        Public Property TMP086() As String
            Get
                Return CType(Me("TMP086"),String)
            End Get
            Set
                Me("TMP086") = value
            End Set
        End Property
        
        Public Property TMP087() As String
            Get
                Return CType(Me("TMP087"),String)
            End Get
            Set
                Me("TMP087") = value
            End Set
        End Property
        
        Public Property TMP088() As String
            Get
                Return CType(Me("TMP088"),String)
            End Get
            Set
                Me("TMP088") = value
            End Set
        End Property
        
        Public Property TMP089() As String
            Get
                Return CType(Me("TMP089"),String)
            End Get
            Set
                Me("TMP089") = value
            End Set
        End Property
        
        Public Property TMP090() As String
            Get
                Return CType(Me("TMP090"),String)
            End Get
            Set
                Me("TMP090") = value
            End Set
        End Property
        
        Public Property TMP091() As String
            Get
                Return CType(Me("TMP091"),String)
            End Get
            Set
                Me("TMP091") = value
            End Set
        End Property
        
        Public Property TMP092() As String
            Get
                Return CType(Me("TMP092"),String)
            End Get
            Set
                Me("TMP092") = value
            End Set
        End Property
        
        Public Property TMP093() As String
            Get
                Return CType(Me("TMP093"),String)
            End Get
            Set
                Me("TMP093") = value
            End Set
        End Property
        
        Public Property TMP094() As String
            Get
                Return CType(Me("TMP094"),String)
            End Get
            Set
                Me("TMP094") = value
            End Set
        End Property
        
        Public Property TMP095() As String
            Get
                Return CType(Me("TMP095"),String)
            End Get
            Set
                Me("TMP095") = value
            End Set
        End Property
        
        Public Property TMP096() As String
            Get
                Return CType(Me("TMP096"),String)
            End Get
            Set
                Me("TMP096") = value
            End Set
        End Property
        
        Public Property TMP097() As String
            Get
                Return CType(Me("TMP097"),String)
            End Get
            Set
                Me("TMP097") = value
            End Set
        End Property
        
        Public Property TMP098() As String
            Get
                Return CType(Me("TMP098"),String)
            End Get
            Set
                Me("TMP098") = value
            End Set
        End Property
        
        Public Property TMP099() As String
            Get
                Return CType(Me("TMP099"),String)
            End Get
            Set
                Me("TMP099") = value
            End Set
        End Property
        
        Public Property TMP100() As String
            Get
                Return CType(Me("TMP100"),String)
            End Get
            Set
                Me("TMP100") = value
            End Set
        End Property
        
        Public Property TMP101() As String
            Get
                Return CType(Me("TMP101"),String)
            End Get
            Set
                Me("TMP101") = value
            End Set
        End Property
        
        Public Property TMP102() As String
            Get
                Return CType(Me("TMP102"),String)
            End Get
            Set
                Me("TMP102") = value
            End Set
        End Property
        
        Public Property TMP103() As String
            Get
                Return CType(Me("TMP103"),String)
            End Get
            Set
                Me("TMP103") = value
            End Set
        End Property
        
        Public Property TMP104() As String
            Get
                Return CType(Me("TMP104"),String)
            End Get
            Set
                Me("TMP104") = value
            End Set
        End Property
        
        Public Property TMP105() As String
            Get
                Return CType(Me("TMP105"),String)
            End Get
            Set
                Me("TMP105") = value
            End Set
        End Property
        
        Public Property TMP106() As String
            Get
                Return CType(Me("TMP106"),String)
            End Get
            Set
                Me("TMP106") = value
            End Set
        End Property
        
        Public Property TMP107() As String
            Get
                Return CType(Me("TMP107"),String)
            End Get
            Set
                Me("TMP107") = value
            End Set
        End Property
        
        Public Property TMP108() As String
            Get
                Return CType(Me("TMP108"),String)
            End Get
            Set
                Me("TMP108") = value
            End Set
        End Property
        
        Public Property TMP109() As String
            Get
                Return CType(Me("TMP109"),String)
            End Get
            Set
                Me("TMP109") = value
            End Set
        End Property
        
        Public Property TMP110() As String
            Get
                Return CType(Me("TMP110"),String)
            End Get
            Set
                Me("TMP110") = value
            End Set
        End Property
        
        Public Property TMP111() As String
            Get
                Return CType(Me("TMP111"),String)
            End Get
            Set
                Me("TMP111") = value
            End Set
        End Property
        
        Public Property TMP112() As String
            Get
                Return CType(Me("TMP112"),String)
            End Get
            Set
                Me("TMP112") = value
            End Set
        End Property
        
        Public Property TMP113() As String
            Get
                Return CType(Me("TMP113"),String)
            End Get
            Set
                Me("TMP113") = value
            End Set
        End Property
        
        Public Property TMP114() As String
            Get
                Return CType(Me("TMP114"),String)
            End Get
            Set
                Me("TMP114") = value
            End Set
        End Property
        
        Public Property TMP115() As String
            Get
                Return CType(Me("TMP115"),String)
            End Get
            Set
                Me("TMP115") = value
            End Set
        End Property
        
        Public Property TMP116() As String
            Get
                Return CType(Me("TMP116"),String)
            End Get
            Set
                Me("TMP116") = value
            End Set
        End Property
        
        Public Property TMP117() As String
            Get
                Return CType(Me("TMP117"),String)
            End Get
            Set
                Me("TMP117") = value
            End Set
        End Property
        
        Public Property TMP118() As String
            Get
                Return CType(Me("TMP118"),String)
            End Get
            Set
                Me("TMP118") = value
            End Set
        End Property
        
        Public Property TMP119() As String
            Get
                Return CType(Me("TMP119"),String)
            End Get
            Set
                Me("TMP119") = value
            End Set
        End Property
        
        Public Property TMP120() As String
            Get
                Return CType(Me("TMP120"),String)
            End Get
            Set
                Me("TMP120") = value
            End Set
        End Property
        
        Public Property TMP121() As String
            Get
                Return CType(Me("TMP121"),String)
            End Get
            Set
                Me("TMP121") = value
            End Set
        End Property
        
        Public Property TMP122() As String
            Get
                Return CType(Me("TMP122"),String)
            End Get
            Set
                Me("TMP122") = value
            End Set
        End Property
        
        Public Property TMP123() As String
            Get
                Return CType(Me("TMP123"),String)
            End Get
            Set
                Me("TMP123") = value
            End Set
        End Property
        
        Public Property TMP124() As String
            Get
                Return CType(Me("TMP124"),String)
            End Get
            Set
                Me("TMP124") = value
            End Set
        End Property
        
        Public Property TMP125() As String
            Get
                Return CType(Me("TMP125"),String)
            End Get
            Set
                Me("TMP125") = value
            End Set
        End Property
        
        Public Property TMP126() As String
            Get
                Return CType(Me("TMP126"),String)
            End Get
            Set
                Me("TMP126") = value
            End Set
        End Property
        
        Public Property TMP127() As String
            Get
                Return CType(Me("TMP127"),String)
            End Get
            Set
                Me("TMP127") = value
            End Set
        End Property
        
        Public Property TMP128() As String
            Get
                Return CType(Me("TMP128"),String)
            End Get
            Set
                Me("TMP128") = value
            End Set
        End Property
        
        Public Property TMP129() As String
            Get
                Return CType(Me("TMP129"),String)
            End Get
            Set
                Me("TMP129") = value
            End Set
        End Property
        
        Public Property TMP130() As String
            Get
                Return CType(Me("TMP130"),String)
            End Get
            Set
                Me("TMP130") = value
            End Set
        End Property
        
        Public Property TMP131() As String
            Get
                Return CType(Me("TMP131"),String)
            End Get
            Set
                Me("TMP131") = value
            End Set
        End Property
        
        Public Property TMP132() As String
            Get
                Return CType(Me("TMP132"),String)
            End Get
            Set
                Me("TMP132") = value
            End Set
        End Property
        
        Public Property TMP133() As String
            Get
                Return CType(Me("TMP133"),String)
            End Get
            Set
                Me("TMP133") = value
            End Set
        End Property
        
        Public Property TMP134() As String
            Get
                Return CType(Me("TMP134"),String)
            End Get
            Set
                Me("TMP134") = value
            End Set
        End Property
        
        Public Property TMP135() As String
            Get
                Return CType(Me("TMP135"),String)
            End Get
            Set
                Me("TMP135") = value
            End Set
        End Property
        
        Public Property TMP136() As String
            Get
                Return CType(Me("TMP136"),String)
            End Get
            Set
                Me("TMP136") = value
            End Set
        End Property
        
        Public Property TMP137() As String
            Get
                Return CType(Me("TMP137"),String)
            End Get
            Set
                Me("TMP137") = value
            End Set
        End Property
        
        Public Property TMP138() As String
            Get
                Return CType(Me("TMP138"),String)
            End Get
            Set
                Me("TMP138") = value
            End Set
        End Property
        
        Public Property TMP139() As String
            Get
                Return CType(Me("TMP139"),String)
            End Get
            Set
                Me("TMP139") = value
            End Set
        End Property
        
        Public Property TMP140() As String
            Get
                Return CType(Me("TMP140"),String)
            End Get
            Set
                Me("TMP140") = value
            End Set
        End Property
        
        Public Property TMP141() As String
            Get
                Return CType(Me("TMP141"),String)
            End Get
            Set
                Me("TMP141") = value
            End Set
        End Property
        
        Public Property TMP142() As String
            Get
                Return CType(Me("TMP142"),String)
            End Get
            Set
                Me("TMP142") = value
            End Set
        End Property
        
        Public Property TMP143() As String
            Get
                Return CType(Me("TMP143"),String)
            End Get
            Set
                Me("TMP143") = value
            End Set
        End Property
        
        Public Property TMP144() As String
            Get
                Return CType(Me("TMP144"),String)
            End Get
            Set
                Me("TMP144") = value
            End Set
        End Property
        
        Public Property TMP145() As String
            Get
                Return CType(Me("TMP145"),String)
            End Get
            Set
                Me("TMP145") = value
            End Set
        End Property
        
        Public Property TMP146() As String
            Get
                Return CType(Me("TMP146"),String)
            End Get
            Set
                Me("TMP146") = value
            End Set
        End Property
        
        Public Property TMP147() As String
            Get
                Return CType(Me("TMP147"),String)
            End Get
            Set
                Me("TMP147") = value
            End Set
        End Property
        
        Public Property TMP148() As String
            Get
                Return CType(Me("TMP148"),String)
            End Get
            Set
                Me("TMP148") = value
            End Set
        End Property
        
        Public Property TMP149() As String
            Get
                Return CType(Me("TMP149"),String)
            End Get
            Set
                Me("TMP149") = value
            End Set
        End Property
        
        Public Property TMP150() As String
            Get
                Return CType(Me("TMP150"),String)
            End Get
            Set
                Me("TMP150") = value
            End Set
        End Property
        
        Public Property TMP151() As String
            Get
                Return CType(Me("TMP151"),String)
            End Get
            Set
                Me("TMP151") = value
            End Set
        End Property
        
        Public Property TMP152() As String
            Get
                Return CType(Me("TMP152"),String)
            End Get
            Set
                Me("TMP152") = value
            End Set
        End Property
        
        Public Property TMP153() As String
            Get
                Return CType(Me("TMP153"),String)
            End Get
            Set
                Me("TMP153") = value
            End Set
        End Property
        
        Public Property TMP154() As String
            Get
                Return CType(Me("TMP154"),String)
            End Get
            Set
                Me("TMP154") = value
            End Set
        End Property
        
        Public Property TMP155() As String
            Get
                Return CType(Me("TMP155"),String)
            End Get
            Set
                Me("TMP155") = value
            End Set
        End Property
        
        Public Property TMP156() As String
            Get
                Return CType(Me("TMP156"),String)
            End Get
            Set
                Me("TMP156") = value
            End Set
        End Property
        
        Public Property TMP157() As String
            Get
                Return CType(Me("TMP157"),String)
            End Get
            Set
                Me("TMP157") = value
            End Set
        End Property
        
        Public Property TMP158() As String
            Get
                Return CType(Me("TMP158"),String)
            End Get
            Set
                Me("TMP158") = value
            End Set
        End Property
        
        Public Property TMP159() As String
            Get
                Return CType(Me("TMP159"),String)
            End Get
            Set
                Me("TMP159") = value
            End Set
        End Property
        
        Public Property TMP160() As String
            Get
                Return CType(Me("TMP160"),String)
            End Get
            Set
                Me("TMP160") = value
            End Set
        End Property
        
        Public Property TMP161() As String
            Get
                Return CType(Me("TMP161"),String)
            End Get
            Set
                Me("TMP161") = value
            End Set
        End Property
        
        Public Property TMP162() As String
            Get
                Return CType(Me("TMP162"),String)
            End Get
            Set
                Me("TMP162") = value
            End Set
        End Property
        
        Public Property TMP163() As String
            Get
                Return CType(Me("TMP163"),String)
            End Get
            Set
                Me("TMP163") = value
            End Set
        End Property
        
        Public Property TMP164() As String
            Get
                Return CType(Me("TMP164"),String)
            End Get
            Set
                Me("TMP164") = value
            End Set
        End Property
        
        Public Property TMP165() As String
            Get
                Return CType(Me("TMP165"),String)
            End Get
            Set
                Me("TMP165") = value
            End Set
        End Property
        
        Public Property TMP166() As String
            Get
                Return CType(Me("TMP166"),String)
            End Get
            Set
                Me("TMP166") = value
            End Set
        End Property
        
        Public Property TMP167() As String
            Get
                Return CType(Me("TMP167"),String)
            End Get
            Set
                Me("TMP167") = value
            End Set
        End Property
        
        Public Property TMP168() As String
            Get
                Return CType(Me("TMP168"),String)
            End Get
            Set
                Me("TMP168") = value
            End Set
        End Property
        
        Public Property TMP169() As String
            Get
                Return CType(Me("TMP169"),String)
            End Get
            Set
                Me("TMP169") = value
            End Set
        End Property
        
        Public Property TMP170() As String
            Get
                Return CType(Me("TMP170"),String)
            End Get
            Set
                Me("TMP170") = value
            End Set
        End Property
        
        Public Property TMP171() As String
            Get
                Return CType(Me("TMP171"),String)
            End Get
            Set
                Me("TMP171") = value
            End Set
        End Property
        
        Public Property TMP172() As String
            Get
                Return CType(Me("TMP172"),String)
            End Get
            Set
                Me("TMP172") = value
            End Set
        End Property
        
        Public Property TMP173() As String
            Get
                Return CType(Me("TMP173"),String)
            End Get
            Set
                Me("TMP173") = value
            End Set
        End Property
        
        Public Property TMP174() As String
            Get
                Return CType(Me("TMP174"),String)
            End Get
            Set
                Me("TMP174") = value
            End Set
        End Property
        
        Public Property TMP175() As String
            Get
                Return CType(Me("TMP175"),String)
            End Get
            Set
                Me("TMP175") = value
            End Set
        End Property
        
        Public Property TMP176() As String
            Get
                Return CType(Me("TMP176"),String)
            End Get
            Set
                Me("TMP176") = value
            End Set
        End Property
        
        Public Property TMP177() As String
            Get
                Return CType(Me("TMP177"),String)
            End Get
            Set
                Me("TMP177") = value
            End Set
        End Property
        
        Public Property TMP178() As String
            Get
                Return CType(Me("TMP178"),String)
            End Get
            Set
                Me("TMP178") = value
            End Set
        End Property
        
        Public Property TMP179() As String
            Get
                Return CType(Me("TMP179"),String)
            End Get
            Set
                Me("TMP179") = value
            End Set
        End Property
        
        Public Property TMP180() As String
            Get
                Return CType(Me("TMP180"),String)
            End Get
            Set
                Me("TMP180") = value
            End Set
        End Property
        
        Public Property TMP181() As String
            Get
                Return CType(Me("TMP181"),String)
            End Get
            Set
                Me("TMP181") = value
            End Set
        End Property
        
        Public Property TMP182() As String
            Get
                Return CType(Me("TMP182"),String)
            End Get
            Set
                Me("TMP182") = value
            End Set
        End Property
        
        Public Property TMP183() As String
            Get
                Return CType(Me("TMP183"),String)
            End Get
            Set
                Me("TMP183") = value
            End Set
        End Property
        
        Public Property TMP184() As String
            Get
                Return CType(Me("TMP184"),String)
            End Get
            Set
                Me("TMP184") = value
            End Set
        End Property
        
        Public Property TMP185() As String
            Get
                Return CType(Me("TMP185"),String)
            End Get
            Set
                Me("TMP185") = value
            End Set
        End Property
        
        Public Property TMP186() As String
            Get
                Return CType(Me("TMP186"),String)
            End Get
            Set
                Me("TMP186") = value
            End Set
        End Property
        
        Public Property TMP187() As String
            Get
                Return CType(Me("TMP187"),String)
            End Get
            Set
                Me("TMP187") = value
            End Set
        End Property
        
        Public Property TMP188() As String
            Get
                Return CType(Me("TMP188"),String)
            End Get
            Set
                Me("TMP188") = value
            End Set
        End Property
        
        Public Property TMP189() As String
            Get
                Return CType(Me("TMP189"),String)
            End Get
            Set
                Me("TMP189") = value
            End Set
        End Property
        
        Public Property TMP190() As String
            Get
                Return CType(Me("TMP190"),String)
            End Get
            Set
                Me("TMP190") = value
            End Set
        End Property
        
        Public Property TMP191() As String
            Get
                Return CType(Me("TMP191"),String)
            End Get
            Set
                Me("TMP191") = value
            End Set
        End Property
        
        Public Property TMP192() As String
            Get
                Return CType(Me("TMP192"),String)
            End Get
            Set
                Me("TMP192") = value
            End Set
        End Property
        
        Public Property TMP193() As String
            Get
                Return CType(Me("TMP193"),String)
            End Get
            Set
                Me("TMP193") = value
            End Set
        End Property
        
        Public Property TMP194() As String
            Get
                Return CType(Me("TMP194"),String)
            End Get
            Set
                Me("TMP194") = value
            End Set
        End Property
        
        Public Property TMP195() As String
            Get
                Return CType(Me("TMP195"),String)
            End Get
            Set
                Me("TMP195") = value
            End Set
        End Property
        
        Public Property TMP196() As String
            Get
                Return CType(Me("TMP196"),String)
            End Get
            Set
                Me("TMP196") = value
            End Set
        End Property
        
        Public Property TMP197() As String
            Get
                Return CType(Me("TMP197"),String)
            End Get
            Set
                Me("TMP197") = value
            End Set
        End Property
        
        Public Property TMP198() As String
            Get
                Return CType(Me("TMP198"),String)
            End Get
            Set
                Me("TMP198") = value
            End Set
        End Property
        
        Public Property TMP199() As String
            Get
                Return CType(Me("TMP199"),String)
            End Get
            Set
                Me("TMP199") = value
            End Set
        End Property
        
        Public Property TMP200() As String
            Get
                Return CType(Me("TMP200"),String)
            End Get
            Set
                Me("TMP200") = value
            End Set
        End Property
        
        Public Property Note() As String
            Get
                Return CType(Me("Note"),String)
            End Get
            Set
                Me("Note") = value
            End Set
        End Property
        
        Public Property t01() As Boolean
            Get
                Return CType(Me("t01"),Boolean)
            End Get
            Set
                Me("t01") = value
            End Set
        End Property
        
        Public Property t02() As Boolean
            Get
                Return CType(Me("t02"),Boolean)
            End Get
            Set
                Me("t02") = value
            End Set
        End Property
        
        Public Property t03() As Boolean
            Get
                Return CType(Me("t03"),Boolean)
            End Get
            Set
                Me("t03") = value
            End Set
        End Property
        
        Public Property t04() As Boolean
            Get
                Return CType(Me("t04"),Boolean)
            End Get
            Set
                Me("t04") = value
            End Set
        End Property
        
        Public Property t05() As Boolean
            Get
                Return CType(Me("t05"),Boolean)
            End Get
            Set
                Me("t05") = value
            End Set
        End Property
        
        Public Property t06() As Boolean
            Get
                Return CType(Me("t06"),Boolean)
            End Get
            Set
                Me("t06") = value
            End Set
        End Property
        
        Public Property t07() As Boolean
            Get
                Return CType(Me("t07"),Boolean)
            End Get
            Set
                Me("t07") = value
            End Set
        End Property
        
        Public Property t08() As Boolean
            Get
                Return CType(Me("t08"),Boolean)
            End Get
            Set
                Me("t08") = value
            End Set
        End Property
        
        Public Property t09() As Boolean
            Get
                Return CType(Me("t09"),Boolean)
            End Get
            Set
                Me("t09") = value
            End Set
        End Property
        
        Public Property t10() As Boolean
            Get
                Return CType(Me("t10"),Boolean)
            End Get
            Set
                Me("t10") = value
            End Set
        End Property
        
        Public Property t11() As Boolean
            Get
                Return CType(Me("t11"),Boolean)
            End Get
            Set
                Me("t11") = value
            End Set
        End Property
        
        Public Property t12() As Boolean
            Get
                Return CType(Me("t12"),Boolean)
            End Get
            Set
                Me("t12") = value
            End Set
        End Property
        
        Public Property t13() As Boolean
            Get
                Return CType(Me("t13"),Boolean)
            End Get
            Set
                Me("t13") = value
            End Set
        End Property
        
        Public Property t14() As Boolean
            Get
                Return CType(Me("t14"),Boolean)
            End Get
            Set
                Me("t14") = value
            End Set
        End Property
        
        Public Property t15() As Boolean
            Get
                Return CType(Me("t15"),Boolean)
            End Get
            Set
                Me("t15") = value
            End Set
        End Property
        
        Public Property t16() As Boolean
            Get
                Return CType(Me("t16"),Boolean)
            End Get
            Set
                Me("t16") = value
            End Set
        End Property
        
        Public Property t17() As Boolean
            Get
                Return CType(Me("t17"),Boolean)
            End Get
            Set
                Me("t17") = value
            End Set
        End Property
        
        Public Property t18() As Boolean
            Get
                Return CType(Me("t18"),Boolean)
            End Get
            Set
                Me("t18") = value
            End Set
        End Property
        
        Public Property t19() As Boolean
            Get
                Return CType(Me("t19"),Boolean)
            End Get
            Set
                Me("t19") = value
            End Set
        End Property
        
        Public Property t20() As Boolean
            Get
                Return CType(Me("t20"),Boolean)
            End Get
            Set
                Me("t20") = value
            End Set
        End Property
        
        Public Property t21() As Boolean
            Get
                Return CType(Me("t21"),Boolean)
            End Get
            Set
                Me("t21") = value
            End Set
        End Property
        
        Public Property t22() As Boolean
            Get
                Return CType(Me("t22"),Boolean)
            End Get
            Set
                Me("t22") = value
            End Set
        End Property
        
        Public Property t23() As Boolean
            Get
                Return CType(Me("t23"),Boolean)
            End Get
            Set
                Me("t23") = value
            End Set
        End Property
        
        Public Property t24() As Boolean
            Get
                Return CType(Me("t24"),Boolean)
            End Get
            Set
                Me("t24") = value
            End Set
        End Property
        
        Public Property t25() As Boolean
            Get
                Return CType(Me("t25"),Boolean)
            End Get
            Set
                Me("t25") = value
            End Set
        End Property
        
        Public Property t26() As Boolean
            Get
                Return CType(Me("t26"),Boolean)
            End Get
            Set
                Me("t26") = value
            End Set
        End Property
        
        Public Property t27() As Boolean
            Get
                Return CType(Me("t27"),Boolean)
            End Get
            Set
                Me("t27") = value
            End Set
        End Property
        
        Public Property t28() As Boolean
            Get
                Return CType(Me("t28"),Boolean)
            End Get
            Set
                Me("t28") = value
            End Set
        End Property
        
        Public Property t29() As Boolean
            Get
                Return CType(Me("t29"),Boolean)
            End Get
            Set
                Me("t29") = value
            End Set
        End Property
        
        Public Property t30() As Boolean
            Get
                Return CType(Me("t30"),Boolean)
            End Get
            Set
                Me("t30") = value
            End Set
        End Property
        
        Public Property n01() As Double
            Get
                Return CType(Me("n01"),Double)
            End Get
            Set
                Me("n01") = value
            End Set
        End Property
        
        Public Property n02() As Double
            Get
                Return CType(Me("n02"),Double)
            End Get
            Set
                Me("n02") = value
            End Set
        End Property
        
        Public Property n03() As Double
            Get
                Return CType(Me("n03"),Double)
            End Get
            Set
                Me("n03") = value
            End Set
        End Property
        
        Public Property n04() As Double
            Get
                Return CType(Me("n04"),Double)
            End Get
            Set
                Me("n04") = value
            End Set
        End Property
        
        Public Property n05() As Double
            Get
                Return CType(Me("n05"),Double)
            End Get
            Set
                Me("n05") = value
            End Set
        End Property
        
        Public Property n06() As Double
            Get
                Return CType(Me("n06"),Double)
            End Get
            Set
                Me("n06") = value
            End Set
        End Property
        
        Public Property n07() As Double
            Get
                Return CType(Me("n07"),Double)
            End Get
            Set
                Me("n07") = value
            End Set
        End Property
        
        Public Property n08() As Double
            Get
                Return CType(Me("n08"),Double)
            End Get
            Set
                Me("n08") = value
            End Set
        End Property
        
        Public Property n09() As Double
            Get
                Return CType(Me("n09"),Double)
            End Get
            Set
                Me("n09") = value
            End Set
        End Property
        
        Public Property n10() As Double
            Get
                Return CType(Me("n10"),Double)
            End Get
            Set
                Me("n10") = value
            End Set
        End Property
        
        Public Property n11() As Double
            Get
                Return CType(Me("n11"),Double)
            End Get
            Set
                Me("n11") = value
            End Set
        End Property
        
        Public Property n12() As Double
            Get
                Return CType(Me("n12"),Double)
            End Get
            Set
                Me("n12") = value
            End Set
        End Property
        
        Public Property n13() As Double
            Get
                Return CType(Me("n13"),Double)
            End Get
            Set
                Me("n13") = value
            End Set
        End Property
        
        Public Property n14() As Double
            Get
                Return CType(Me("n14"),Double)
            End Get
            Set
                Me("n14") = value
            End Set
        End Property
        
        Public Property n15() As Double
            Get
                Return CType(Me("n15"),Double)
            End Get
            Set
                Me("n15") = value
            End Set
        End Property
        
        Public Property Logo() As Byte()
            Get
                Return CType(Me("Logo"),Byte())
            End Get
            Set
                Me("Logo") = value
            End Set
        End Property
    End Class
    
End Class

''' <summary>
''' Adattatori di AppGen. La connessione predefinita usa GlobConnStringGen; i form la reimpostano prima di ogni uso.
''' </summary>
Namespace AppGenTableAdapters
    
    ''' <summary>
    ''' Legge il nome di un utente.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class A_UtentiTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT UserName FROM A_Utenti WHERE IDUtente = @IDUtente"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@IDUtente", Global.System.Data.SqlDbType.Int, 4, Global.System.Data.ParameterDirection.Input, 0, 0, "IDUtente", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Select, false)>  _
        Public Overridable Overloads Function GetUtente(ByVal IDUtente As Integer) As AppGen.A_UtentiDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(IDUtente,Integer)
            Dim dataTable As AppGen.A_UtentiDataTable = New AppGen.A_UtentiDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
    End Class
    
    ''' <summary>
    ''' Legge l'intestatario dell'abilitazione di un programma.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class A_AbilitazioniTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT Nominativo FROM A_Abilitazioni WHERE IDProgramma = @IDProgramma"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@IDProgramma", Global.System.Data.SqlDbType.Int, 4, Global.System.Data.ParameterDirection.Input, 0, 0, "IDProgramma", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Select, false)>  _
        Public Overridable Overloads Function GetNominativo(ByVal IDProgramma As Integer) As AppGen.A_AbilitazioniDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(IDProgramma,Integer)
            Dim dataTable As AppGen.A_AbilitazioniDataTable = New AppGen.A_AbilitazioniDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
    End Class
    
    ''' <summary>
    ''' Legge le righe di T_TabSCTipo.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class T_TabSCTipoTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT Codice, Cod_Desc FROM T_TabSCTipo"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Overloads Function Fill(ByVal dataTable As AppGen.T_TabSCTipoDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
    End Class
    
    ''' <summary>
    ''' Legge le righe di T_TabSCINPS.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class T_TabSCINPSTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT Codice, Cod_Desc FROM T_TabSCINPS"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Overloads Function Fill(ByVal dataTable As AppGen.T_TabSCINPSDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
    End Class
    
    ''' <summary>
    ''' Legge le righe di T_TabSCIRPEF.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class T_TabSCIRPEFTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT Codice, Cod_Desc FROM T_TabSCIRPEF"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Overloads Function Fill(ByVal dataTable As AppGen.T_TabSCIRPEFDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
    End Class
    
    ''' <summary>
    ''' Legge le righe di T_TabSCTFR.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class T_TabSCTFRTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT Codice, Cod_Desc FROM T_TabSCTFR"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Overloads Function Fill(ByVal dataTable As AppGen.T_TabSCTFRDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
    End Class
    
    ''' <summary>
    ''' Legge i segni dei totalizzatori.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class tipiTotTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT valore FROM tipiTot"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Overloads Function Fill(ByVal dataTable As AppGen.tipiTotDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
    End Class
    
    ''' <summary>
    ''' Parte comune dell'adattatore di W_TmpStampa; i comandi sono nei file di AppGenTableAdapters.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class W_TmpStampaTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = Global.Galrira.sc_SisCalc.GlobConnStringGen
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Select, false)>  _
        Public Overridable Overloads Function GetData() As AppGen.W_TmpStampaDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As AppGen.W_TmpStampaDataTable = New AppGen.W_TmpStampaDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overridable Overloads Function DeleteQuery(ByVal IDUtente As Integer) As Integer
            Dim command As Global.System.Data.SqlClient.SqlCommand = Me.CommandCollection(1)
            command.Parameters(0).Value = CType(IDUtente,Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overridable Overloads Function DeleteQuery1(ByVal IDUtente As Integer, ByVal Modello As Global.System.Nullable(Of Integer)) As Integer
            Dim command As Global.System.Data.SqlClient.SqlCommand = Me.CommandCollection(2)
            command.Parameters(0).Value = CType(IDUtente,Integer)
            If (Modello.HasValue = true) Then
                command.Parameters(1).Value = CType(Modello.Value,Integer)
            Else
                command.Parameters(1).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
    End Class
    
End Namespace
