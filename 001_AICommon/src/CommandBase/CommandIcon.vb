Namespace CommandBase
    ''' <summary>
    ''' One icon of a command: the source icon at 16, 24 and 32 pixels, and as stdole pictures for
    ''' the ribbon (small 16, large 32) and the command bar (24).
    ''' </summary>
    Public Class CommandIcon
        Implements ICommandIcon

        ''' <summary>
        ''' Each member's value is its pixel size, and it is passed directly as both width and
        ''' height in SizedIcon.
        ''' </summary>
        Public Enum IconSizeEnum
            Size16 = 16
            Size24 = 24
            Size32 = 32
        End Enum

        ''' <summary>
        ''' One source icon feeds every size property. Replacing it through the setter changes what
        ''' all later calls return.
        ''' </summary>
        Private oSourceIcon As System.Drawing.Icon

        Public Sub New(ByVal SourceIcon As System.Drawing.Icon)
            oSourceIcon = SourceIcon
        End Sub

        Public Property SourceIcon() As System.Drawing.Icon Implements ICommandIcon.SourceIcon
            Get
                Return oSourceIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                oSourceIcon = Value
            End Set
        End Property

        ''' <summary>
        ''' A new Icon is built on each call with nothing cached. System.Drawing chooses the image
        ''' in the source icon that best matches the requested size.
        ''' </summary>
        Private Function SizedIcon(ByVal icoSize As IconSizeEnum) As System.Drawing.Icon
            Return New System.Drawing.Icon(oSourceIcon, icoSize, icoSize)
        End Function

        Public ReadOnly Property Ico16() As System.Drawing.Icon Implements ICommandIcon.Ico16
            Get
                Return SizedIcon(IconSizeEnum.Size16)
            End Get
        End Property

        Public ReadOnly Property Ico24() As System.Drawing.Icon Implements ICommandIcon.Ico24
            Get
                Return SizedIcon(IconSizeEnum.Size24)
            End Get
        End Property

        Public ReadOnly Property Ico32() As System.Drawing.Icon Implements ICommandIcon.Ico32
            Get
                Return SizedIcon(IconSizeEnum.Size32)
            End Get
        End Property

        ''' <summary>
        ''' The ribbon and command-bar pictures all go through ToIPictureDisp, so they change
        ''' whenever the source icon changes.
        ''' </summary>
        Public ReadOnly Property smallRibbonIco() As stdole.IPictureDisp Implements ICommandIcon.smallRibbonIco
            Get
                Return ToIPictureDisp(IconSizeEnum.Size16)
            End Get
        End Property

        Public ReadOnly Property largeRibbonIco() As stdole.IPictureDisp Implements ICommandIcon.largeRibbonIco
            Get
                Return ToIPictureDisp(IconSizeEnum.Size32)
            End Get
        End Property

        Public ReadOnly Property commandBarIco() As stdole.IPictureDisp Implements ICommandIcon.commandBarIco
            Get
                Return ToIPictureDisp(IconSizeEnum.Size24)
            End Get
        End Property

        ''' <summary>
        ''' The chain is sized icon, then bitmap, then OLE picture. Converting to a bitmap first is
        ''' what lets the AxHost helper, which takes an Image, accept it.
        ''' </summary>
        Public Function ToIPictureDisp(ByVal icoSize As IconSizeEnum) As stdole.IPictureDisp Implements ICommandIcon.ToIPictureDisp
            Return PictureConverter.ImageToPictureDisp(SizedIcon(icoSize).ToBitmap())
        End Function

        ''' <summary>
        ''' AxHost holds the conversion of an image to an OLE picture as a protected member.
        ''' </summary>
        Private Class PictureConverter
            Inherits System.Windows.Forms.AxHost

            ''' <summary>
            ''' AxHost has no parameterless constructor, so one is supplied here. Only the shared
            ''' method is used, so the class is never instantiated.
            ''' </summary>
            Private Sub New()
                MyBase.New(Nothing)
            End Sub

            Public Shared Function ImageToPictureDisp(ByVal image As System.Drawing.Image) As stdole.IPictureDisp
                ' GetIPictureDispFromPicture is a protected shared member of AxHost, so it can
                ' only be reached from a derived class. It returns Object, which is then cast to
                ' the stdole interface.
                Return CType(GetIPictureDispFromPicture(image), stdole.IPictureDisp)
            End Function
        End Class

    End Class
End Namespace
