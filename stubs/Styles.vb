' Stand-in for the Compona library's style enums (the Compona library is not to be had): only the values
' that src/ sets.
Namespace Compona.Windows.Forms
    Public Enum BorderStyle
        FixedToolWindow
        FixedSingle
        Sunken
    End Enum

    Public Enum ImageAlign
        MiddleLeft
    End Enum
End Namespace

Namespace Compona.Drawing
    Public Class ControlPaint
        Public Enum ControlStyle
            Flat
        End Enum
    End Class
End Namespace
