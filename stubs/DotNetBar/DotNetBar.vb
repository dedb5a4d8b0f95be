' Stand-in for the commercial DevComponents.DotNetBar controls, which no registry serves: just the members that
' IPSwitcher's forms call. ButtonX is a plain Windows Forms button; the colour and style values are kept, not drawn.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Enum eButtonColor
    OrangeWithBackground
End Enum

Public Enum eDotNetBarStyle
    StyleManagerControlled
    Office2007
End Enum

Public Class ButtonX
    Inherits Button
    Public Property ColorTable As eButtonColor
    Public Property Style As eDotNetBarStyle
End Class

''' <summary>Holds the style that the buttons set to StyleManagerControlled take.</summary>
Public Class StyleManager
    Inherits Component
    Public Property ManagerStyle As eDotNetBarStyle
End Class
