' Stand-in for Compona.Windows.Forms.PanelControl (the Compona library is not to be had): a framework
' Panel, so holding and docking child controls is real; its border settings only hold their values.
Namespace Compona.Windows.Forms
    Public Class PanelControl
        Inherits Global.System.Windows.Forms.Panel

        Public Property BorderColor As Color
        Public Shadows Property BorderStyle As BorderStyle
    End Class
End Namespace
