Partial Public Class ShowExecutiveSummaryPivot

    '''<summary>
    '''Head1 control.
    '''</summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''hdnMessage control.
    '''</summary>
    Protected WithEvents hdnMessage As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''lblErrorMsg control.
    '''</summary>
    Protected WithEvents lblErrorMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ASPxPivotGridExporter1 control.
    '''</summary>
    Protected WithEvents ASPxPivotGridExporter1 As Global.DevExpress.XtraPivotGrid.Web.ASPxPivotGridExporter

    '''<summary>
    '''Rdnpl control.
    '''</summary>
    Protected WithEvents Rdnpl As Global.DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel

    '''<summary>
    '''PanelContent1 control.
    '''</summary>
    Protected WithEvents PanelContent1 As Global.DevExpress.Web.ASPxRoundPanel.PanelContent

    '''<summary>
    '''listExportFormat control.
    '''</summary>
    Protected WithEvents listExportFormat As Global.DevExpress.Web.ASPxEditors.ASPxComboBox

    '''<summary>
    '''btnSave control.
    '''</summary>
    Protected WithEvents btnSave As Global.DevExpress.Web.ASPxEditors.ASPxButton

    '''<summary>
    '''btnOpen control.
    '''</summary>
    Protected WithEvents btnOpen As Global.DevExpress.Web.ASPxEditors.ASPxButton

    '''<summary>
    '''btnSaveSettings control.
    '''</summary>
    Protected WithEvents btnSaveSettings As Global.DevExpress.Web.ASPxEditors.ASPxButton

    '''<summary>
    '''btnClear control.
    '''</summary>
    Protected WithEvents btnClear As Global.DevExpress.Web.ASPxEditors.ASPxButton

    '''<summary>
    '''lblTitle control.
    '''</summary>
    Protected WithEvents lblTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''pivotGrid control.
    '''</summary>
    Protected WithEvents pivotGrid As Global.DevExpress.Web.ASPxPivotGrid.ASPxPivotGrid

    '''<summary>
    '''field1 control.
    '''</summary>
    Protected WithEvents field1 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''field2 control.
    '''</summary>
    Protected WithEvents field2 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''field3 control.
    '''</summary>
    Protected WithEvents field3 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''field4 control.
    '''</summary>
    Protected WithEvents field4 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''field5 control.
    '''</summary>
    Protected WithEvents field5 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''field6 control.
    '''</summary>
    Protected WithEvents field6 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''field7 control.
    '''</summary>
    Protected WithEvents field7 As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField

    '''<summary>
    '''FldProduct control.
    '''</summary>
    Protected WithEvents FldProduct As Global.DevExpress.Web.ASPxPivotGrid.PivotGridField
End Class
