' Declares how a command icon is exposed: a settable source icon, three read-only Icon sizes, and
' COM IPictureDisp pictures for ribbon and command-bar use, with ToIPictureDisp converting for a
' CommandIcon.IconSizeEnum value.
Imports System.Resources
Imports stdole

Namespace CommandBase
    Public Interface ICommandIcon

        ReadOnly Property Ico16() As System.Drawing.Icon
        ReadOnly Property Ico32() As System.Drawing.Icon
        ReadOnly Property Ico24() As System.Drawing.Icon

        ReadOnly Property smallRibbonIco() As stdole.IPictureDisp
        ReadOnly Property largeRibbonIco() As stdole.IPictureDisp
        ReadOnly Property commandBarIco() As stdole.IPictureDisp

        Function ToIPictureDisp(ByVal icoSize As CommandIcon.IconSizeEnum) As stdole.IPictureDisp

        Property SourceIcon() As System.Drawing.Icon

    End Interface


End Namespace
