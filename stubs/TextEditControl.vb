' Stand-in for Compona.Windows.Forms.TextEditControl (the Compona library is not to be had): a framework
' TextBox, so typing, Text and Enabled are real; the settings that only change the look hold their values.
Namespace Compona.Windows.Forms
    Public Class TextEditControl
        Inherits Global.System.Windows.Forms.TextBox

        Public Property BorderColor As Color
        Public Shadows Property BorderStyle As BorderStyle
        Public Property ButtonColor As Color
        Public Property CustomBorder As Boolean
        Public Property ImageAlign As ImageAlign
        Public Property Style As Global.Compona.Drawing.ControlPaint.ControlStyle
        Public Property TextAreaEnabled As Boolean
    End Class
End Namespace
