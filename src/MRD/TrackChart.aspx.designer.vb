Option Strict On
Option Explicit On


Partial Public Class MRD_TrackChart

    '''<summary>
    '''divNoData control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divNoData As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblOut As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblFor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFor As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblLocation As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lblIn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIn As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divMovement control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divMovement As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class