<Global.System.ComponentModel.ToolboxItem(False)>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SOLLATRA
    Inherits Microsoft.Office.Tools.Outlook.FormRegionBase
End Class
