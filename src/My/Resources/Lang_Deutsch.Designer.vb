Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class Lang_Deutsch
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MyStarter24.Lang_Deutsch", GetType(Lang_Deutsch).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property btnCancel_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnCancel_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnClose_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnClose_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnDelete_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnDelete_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnDown_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnDown_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnEdit_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnEdit_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnNew_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnNew_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnSave_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnSave_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnUp_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnUp_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnverwerfen_ToolTip() As String
            Get
                Return ResourceManager.GetString("btnverwerfen_ToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property cbxStartUP() As String
            Get
                Return ResourceManager.GetString("cbxStartUP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Err_001() As String
            Get
                Return ResourceManager.GetString("Err_001", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Err_002() As String
            Get
                Return ResourceManager.GetString("Err_002", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Err_003() As String
            Get
                Return ResourceManager.GetString("Err_003", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Err_004() As String
            Get
                Return ResourceManager.GetString("Err_004", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Err_005() As String
            Get
                Return ResourceManager.GetString("Err_005", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property grpDetail() As String
            Get
                Return ResourceManager.GetString("grpDetail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property grpServiceGrp() As String
            Get
                Return ResourceManager.GetString("grpServiceGrp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property grpSprache() As String
            Get
                Return ResourceManager.GetString("grpSprache", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property grpTyp() As String
            Get
                Return ResourceManager.GetString("grpTyp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblSrvGrpDesc() As String
            Get
                Return ResourceManager.GetString("lblSrvGrpDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuClose() As String
            Get
                Return ResourceManager.GetString("mnuClose", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuHide() As String
            Get
                Return ResourceManager.GetString("mnuHide", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuOption() As String
            Get
                Return ResourceManager.GetString("mnuOption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuSpeichern() As String
            Get
                Return ResourceManager.GetString("mnuSpeichern", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuUpdate() As String
            Get
                Return ResourceManager.GetString("mnuUpdate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuVerwerfen() As String
            Get
                Return ResourceManager.GetString("mnuVerwerfen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mnuWebsite() As String
            Get
                Return ResourceManager.GetString("mnuWebsite", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msDatei() As String
            Get
                Return ResourceManager.GetString("msDatei", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msEinstellungen() As String
            Get
                Return ResourceManager.GetString("msEinstellungen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rdbStarten() As String
            Get
                Return ResourceManager.GetString("rdbStarten", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rdbStoppen() As String
            Get
                Return ResourceManager.GetString("rdbStoppen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_001() As String
            Get
                Return ResourceManager.GetString("Text_001", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_002() As String
            Get
                Return ResourceManager.GetString("Text_002", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_003() As String
            Get
                Return ResourceManager.GetString("Text_003", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_004() As String
            Get
                Return ResourceManager.GetString("Text_004", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_005() As String
            Get
                Return ResourceManager.GetString("Text_005", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_006() As String
            Get
                Return ResourceManager.GetString("Text_006", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_007() As String
            Get
                Return ResourceManager.GetString("Text_007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_008() As String
            Get
                Return ResourceManager.GetString("Text_008", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_009() As String
            Get
                Return ResourceManager.GetString("Text_009", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_010() As String
            Get
                Return ResourceManager.GetString("Text_010", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_011() As String
            Get
                Return ResourceManager.GetString("Text_011", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_012() As String
            Get
                Return ResourceManager.GetString("Text_012", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_013() As String
            Get
                Return ResourceManager.GetString("Text_013", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_014() As String
            Get
                Return ResourceManager.GetString("Text_014", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_015() As String
            Get
                Return ResourceManager.GetString("Text_015", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_016() As String
            Get
                Return ResourceManager.GetString("Text_016", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_017() As String
            Get
                Return ResourceManager.GetString("Text_017", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_018() As String
            Get
                Return ResourceManager.GetString("Text_018", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_019() As String
            Get
                Return ResourceManager.GetString("Text_019", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_020() As String
            Get
                Return ResourceManager.GetString("Text_020", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_021() As String
            Get
                Return ResourceManager.GetString("Text_021", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_022() As String
            Get
                Return ResourceManager.GetString("Text_022", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_023() As String
            Get
                Return ResourceManager.GetString("Text_023", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_024() As String
            Get
                Return ResourceManager.GetString("Text_024", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_025() As String
            Get
                Return ResourceManager.GetString("Text_025", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_026() As String
            Get
                Return ResourceManager.GetString("Text_026", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_027() As String
            Get
                Return ResourceManager.GetString("Text_027", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_028() As String
            Get
                Return ResourceManager.GetString("Text_028", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_029() As String
            Get
                Return ResourceManager.GetString("Text_029", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_030() As String
            Get
                Return ResourceManager.GetString("Text_030", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text_031() As String
            Get
                Return ResourceManager.GetString("Text_031", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
