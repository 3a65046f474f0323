<Global.System.ComponentModel.ToolboxItem(False)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SOLLATRA
    Inherits Global.Microsoft.Office.Tools.Outlook.FormRegionBase
End Class
