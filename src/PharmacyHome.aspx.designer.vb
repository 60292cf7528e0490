Option Strict On
Option Explicit On

Partial Public Class Pharmacy_PharmacyHome
    
    '''<summary>
    '''hdnScreen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnScreen As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    
    '''<summary>
    '''divLoadMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
End Class
