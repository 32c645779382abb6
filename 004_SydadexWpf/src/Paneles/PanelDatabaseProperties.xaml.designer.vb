Namespace Paneles
Partial Public Class PanelDatabaseProperties
    
    '''<summary>
    '''Control RibbonTabInicio.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Friend WithEvents RibbonTabInicio As Global.DevExpress.Xpf.Ribbon.RibbonPage
    
    '''<summary>
    '''Control PART_RibbonGroup.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Friend WithEvents PART_RibbonGroup As Global.DevExpress.Xpf.Ribbon.RibbonPageGroup
    
    '''<summary>
    '''Control PART_PageView.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Friend WithEvents PART_PageView As Global.DevExpress.Xpf.WindowsUI.PageView
End Class
End Namespace
